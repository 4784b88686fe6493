' Sets the application up as a single instance with visual styles that saves its settings on exit
' and ends when frmMain closes. At startup it runs a bundled installer once, if that installer
' sits beside the executable and its target file is missing.
Namespace My
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThrough()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThrough()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.frmMain
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

            Dim CRpath = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase)
            ' Drops the first six characters, the scheme prefix left on the CodeBase directory, so
            ' file:\C:\App becomes C:\App.
            CRpath = Mid(CRpath, 7, Len(CRpath) - 6)
            If IO.File.Exists(CRpath & "\CRRedist2008_x86.msi") And Not IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Business Objects\Common\2.8\bin\commonobjmodel.dll") Then
                ' Runs the installer with reduced UI, and startup waits until msiexec exits.
                Dim MyProcess As Process = Diagnostics.Process.Start("msiexec.exe", "/I " & Chr(34) & CRpath & "\CRRedist2008_x86.msi" & Chr(34) & " /qr")
                MyProcess.WaitForExit()
                Try

                    ' Renaming the installer to .BAK makes the File.Exists check fail on later
                    ' runs, so it installs only once. Copy or delete errors are ignored and
                    ' startup continues.
                    IO.File.Copy(CRpath & "\CRRedist2008_x86.msi", CRpath & "\CRRedist2008_x86.msi.BAK", True)
                    IO.File.Delete(CRpath & "\CRRedist2008_x86.msi")
                Catch ex As Exception
                End Try
            End If
        End Sub

    End Class
End Namespace
