Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ''' <summary>
    ''' The program's data folder and ini as frmMain_Load names them.
    ''' </summary>
    Public Shared ReadOnly IniPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/EvriZo/Core Server for Sage 200/sage200.ini"

    <Fact>
    Public Sub MainFormAndStockTakeScreenLoadTheirImages()
        Using f As New frmMain
            Assert.NotNull(f.Icon)
            Assert.NotNull(f.btnSettings.Image)
        End Using
        Using f As New frmStockTake
            Assert.NotNull(f.btnSNUpdate.Image)
        End Using
        Assert.Equal(16, Global.BarcodeAdmin_Sage200.My.Resources.Resources.image_folder_icon.Width)
    End Sub

    <Fact>
    Public Sub ProgramWithoutIniCreatesItsMainFormAndExitsQuietly()
        Dim kept As String = IniPath & ".test"
        If File.Exists(IniPath) Then File.Move(IniPath, kept)
        Try
            Dim p = Process.Start(New ProcessStartInfo("mono", """" & GetType(frmMain).Assembly.Location & """") With {.UseShellExecute = False})
            Assert.True(p.WaitForExit(60000), "the program did not exit")
            Assert.Equal(0, p.ExitCode)
        Finally
            If File.Exists(kept) Then File.Move(kept, IniPath)
        End Try
    End Sub

End Class
