''' <summary>
''' Asks the main form to send a product request over TCP and waits for the reply with a marquee
''' progress bar. Load stores this instance in ffrmGetProducts and hooks FormClosed to ffrmMain.
''' ProcessCompleted_Products ends the dialog with OK. When StartWithoutQuestion is True, the
''' request is sent on Load without waiting for a button press.
''' </summary>
Public Class frmGetProducts

    Public StartWithoutQuestion As Boolean = False
    Public CommandID As String

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf frmGetProducts_Load
        AddHandler btnStartStop.Click, AddressOf btnStart_Click
    End Sub

    Private Sub frmGetProducts_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The response text is not read here. Its arrival alone closes the dialog with OK.
    ''' </summary>
    Public Sub ProcessCompleted_Products(ByVal inResponse As String)
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' The reply to CommandID closes this dialog through ffrmGetProducts, so it is set here for
    ''' every caller.
    ''' </summary>
    Private Sub frmGetProducts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ffrmGetProducts = Me
        AddHandler FormClosed, AddressOf ffrmMain.ffrmGetProductsClosed
        ' Uses the same path as the button, so automatic and manual starts send the same request.
        If StartWithoutQuestion Then btnStart_Click(sender, e)
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' If no command was set, the default is used, giving the body
        ' "<GETPRODUCTS></GETPRODUCTS>".
        If CommandID = "" Then CommandID = "GETPRODUCTS"
        ' Disabling the button blocks a second send while the reply is pending.
        btnStartStop.Enabled = False
        ProgressBar1.Style = ProgressBarStyle.Marquee
        ffrmMain.TCPSendRequest(CommandID, "<" & CommandID & "></" & CommandID & ">")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

    Private Sub ProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBar1.Click

    End Sub
End Class
