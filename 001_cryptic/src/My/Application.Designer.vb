Option Strict On
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.cryptic.SplashScreen1
            AddHandler Me.MainForm.FormClosing, AddressOf SplashClosing
        End Sub

        ' Under Mono a splash that closes itself while it loads (a + file on the command line) closes
        ' at once, before it has opened Form1, and that ends the program: as in .NET, the close then
        ' waits until its Load is over.
        Private Sub SplashClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
            If Me.OpenForms.Count = 1 Then
                e.Cancel = True
                Me.MainForm.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.MainForm.Close))
            End If
        End Sub
    End Class
End Namespace
