' Stand-in for the maker's BLControls_2005 control library: BLNumericBox, a TextBox that holds a number.
Imports System.Globalization
Imports System.Windows.Forms

Namespace BLControls_2005

    ''' <summary>
    ''' A TextBox for a number. Value is the number in the box, rounded to DecimalPlaces and kept
    ''' within MinValue and MaxValue (a MaxValue of 0 sets no upper limit); an empty box reads as
    ''' Nothing when AllowNothing, else as 0. Setting Value writes the number formatted with
    ''' DecimalPlaces, and a zero shows as an empty box unless AllowZero. Only digits, the decimal
    ''' separator (when DecimalPlaces > 0) and a leading minus (when MinValue &lt; 0) can be typed;
    ''' the Up and Down keys step the number by Increments when it is above 0.
    ''' </summary>
    Public Class BLNumericBox
        Inherits TextBox

        Private mDecimalPlaces As Integer = 2
        Private mMaxValue As Double = 0
        Private mMinValue As Double = 0
        Private mAllowZero As Boolean = True
        ' The number last set or typed, not yet rounded; Nothing while the box is empty or not a number.
        Private mNumber As Object = Nothing
        ' True while this control writes its own Text.
        Private mShowing As Boolean = False

        Public Property AllowNothing As Boolean = False
        Public Property Increments As Double = 0

        Public Property DecimalPlaces() As Integer
            Get
                Return mDecimalPlaces
            End Get
            Set(ByVal value As Integer)
                mDecimalPlaces = Math.Max(0, Math.Min(15, value))
                Reshow()
            End Set
        End Property

        Public Property MaxValue() As Double
            Get
                Return mMaxValue
            End Get
            Set(ByVal value As Double)
                mMaxValue = value
                Reshow()
            End Set
        End Property

        Public Property MinValue() As Double
            Get
                Return mMinValue
            End Get
            Set(ByVal value As Double)
                mMinValue = value
                Reshow()
            End Set
        End Property

        Public Property AllowZero() As Boolean
            Get
                Return mAllowZero
            End Get
            Set(ByVal value As Boolean)
                mAllowZero = value
                Reshow()
            End Set
        End Property

        Public Property Value() As Object
            Get
                If mNumber Is Nothing Then
                    If AllowNothing Then Return Nothing
                    Return 0.0R
                End If
                Return Math.Round(Limit(CDbl(mNumber)), mDecimalPlaces)
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value).Trim = "") Then
                    mNumber = Nothing
                Else
                    mNumber = Limit(CDbl(value))
                End If
                ShowNumber()
            End Set
        End Property

        Private Function Limit(ByVal inNumber As Double) As Double
            If inNumber < mMinValue Then inNumber = mMinValue
            If mMaxValue <> 0 AndAlso inNumber > mMaxValue Then inNumber = mMaxValue
            Return inNumber
        End Function

        Private Sub ShowNumber()
            mShowing = True
            Try
                If mNumber Is Nothing Then
                    Text = ""
                Else
                    Dim n As Double = Math.Round(Limit(CDbl(mNumber)), mDecimalPlaces)
                    If n = 0 AndAlso Not mAllowZero Then
                        Text = ""
                    Else
                        Text = n.ToString("F" & mDecimalPlaces.ToString, CultureInfo.CurrentCulture)
                    End If
                End If
            Finally
                mShowing = False
            End Try
        End Sub

        Private Sub Reshow()
            If mNumber IsNot Nothing Then ShowNumber()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If Not mShowing Then
                Dim n As Double
                If Double.TryParse(Text.Trim, NumberStyles.Number, CultureInfo.CurrentCulture, n) Then
                    mNumber = n
                Else
                    mNumber = Nothing
                End If
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ' Typed text is rewritten only when it is not a number, or when rounding or the limits
        ' change it, so a whole number such as a PIN keeps its leading zeros.
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If mNumber Is Nothing Then
                If Text.Trim <> "" Then ShowNumber()
            ElseIf CDbl(Value) <> CDbl(mNumber) Then
                mNumber = Value
                ShowNumber()
            End If
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim c As Char = e.KeyChar
            Dim separator As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Dim rest As String = Text.Remove(SelectionStart, SelectionLength)
            If Char.IsControl(c) OrElse (c >= "0"c AndAlso c <= "9"c) Then
                ' accepted
            ElseIf mDecimalPlaces > 0 AndAlso separator.Contains(c) AndAlso Not rest.Contains(separator) Then
                ' accepted
            ElseIf c = "-"c AndAlso mMinValue < 0 AndAlso SelectionStart = 0 AndAlso Not rest.Contains("-") Then
                ' accepted
            Else
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If Increments > 0 AndAlso (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) Then
                Dim n As Double = CDbl(Value)
                If e.KeyCode = Keys.Up Then Value = n + Increments Else Value = n - Increments
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

    End Class

End Namespace
