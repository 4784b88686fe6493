' Stand-in for the maker's BLControls_2005 control library: BLDateBox, a MaskedTextBox that holds a date.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace BLControls_2005

    ''' <summary>
    ''' A MaskedTextBox for a date typed day/month/year (the forms give it the mask 00/00/0000).
    ''' Value is Nothing while the box is empty or holds no whole valid date, else that Date. A
    ''' two-digit year is read with DefaultMillenium in front, so "01/02/24" is 1 Feb 2024.
    ''' Setting Value from a Date fills the box; Nothing or DBNull empties it.
    ''' </summary>
    Public Class BLDateBox
        Inherits MaskedTextBox

        Public Property DefaultMillenium As String = "20"

        Public Property Value() As Object
            Get
                ' Any character that is not a digit (the mask's separators, prompt blanks) splits
                ' the text into day, month and year.
                Dim parts() As String = Regex.Split(Text, "[^0-9]+").Where(Function(p) p <> "").ToArray()
                If parts.Length <> 3 Then Return Nothing
                Dim year As String = parts(2)
                If year.Length = 2 Then year = DefaultMillenium & year
                If year.Length <> 4 Then Return Nothing
                Dim d As Date
                If Date.TryParseExact(parts(0).PadLeft(2, "0"c) & "/" & parts(1).PadLeft(2, "0"c) & "/" & year, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                    Return d
                End If
                Return Nothing
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse IsDBNull(value) Then
                    Text = ""
                ElseIf Mask = "" Then
                    Text = CDate(value).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                Else
                    ' Digits only: the mask puts its own separators between them.
                    Text = CDate(value).ToString("ddMMyyyy", CultureInfo.InvariantCulture)
                End If
            End Set
        End Property

    End Class

End Namespace
