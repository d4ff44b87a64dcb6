' Fills the splash form on load and then opens Form1 with SplashDown set to False. The first
' command-line argument is trimmed into the shared ArgInFile, and if it ends in "+" the splash is
' closed. The title falls back to the assembly name, and the version label is formatted from the
' major and minor numbers. Licensor.ValidateKey("CRY") picks the license text: -6 needs
' activation, below 1 is expired, below 999 shows trial days, and anything else is unlimited,
' which also closes the splash.
Partial Public NotInheritable Class SplashScreen1
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Application.CommandLineArgs.Count > 0 Then
            ArgInFile = Trim$(My.Application.CommandLineArgs(0))
            If Strings.Right(ArgInFile, 1) = "+" Then Me.Close()
        End If

        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)

        ' Copyright info
        Copyright.Text = My.Application.Info.Copyright

        'Check license Status
        Dim Lic As New Licensor.Licensor
        Dim tDayz As Integer
        Lic.ServiceMode = True
        tDayz = Lic.ValidateKey("CRY")
        If tDayz = -6 Then
            LicenseLBL.Text = "Activation Required"
        ElseIf tDayz < 1 Then
            LicenseLBL.Text = "Activation Expired"
        ElseIf tDayz < 999 Then
            LicenseLBL.Text = "Trial Days Left= " & tDayz
        Else
            LicenseLBL.Text = "Unlimited Activation"
            Me.Close()
        End If
        'End Activation Check
        Dim f As New Form1
        f.SplashDown = False
        f.Show()
    End Sub

End Class
