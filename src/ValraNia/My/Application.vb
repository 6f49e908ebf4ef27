Namespace My
    ''' <summary>
    ''' The program's start: frmlogin is the first form. An unhandled exception writes a crash
    ''' report (SelteTo_crash_*.txt) and the Application Log entry, then ends the program with exit
    ''' code 70, which the launcher takes as a crash.
    ''' </summary>
    Partial Friend Class MyApplication
        Public Const CrashExitCode As Integer = 70

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            IsSingleInstance = False
            EnableVisualStyles = True
            SaveMySettingsOnExit = True
            ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
            AddHandler System.Windows.Forms.Application.ThreadException, Sub(s, a) Crash(a.Exception)
            AddHandler AppDomain.CurrentDomain.UnhandledException, Sub(s, a) Crash(TryCast(a.ExceptionObject, Exception))
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            MainForm = Global.ValraNia.My.Forms.frmlogin
        End Sub

        Private Shared Sub Crash(ex As Exception)
            Dim rec = WeldeTra.AppLogging.CrashRecord.Write("SelteTo", ex, {"backoffice"})
            Try
                MessageBox.Show("SelteTo has to close: " & If(ex Is Nothing, "", ex.Message) & vbCrLf & vbCrLf & rec.WhereText,
                                "SelteTo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch
            End Try
            Environment.Exit(CrashExitCode)
        End Sub
    End Class
End Namespace
