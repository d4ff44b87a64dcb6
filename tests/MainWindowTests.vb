' cryptic from its splash and main window: start-up, the watched folders, the worker, the command line.
Public Class MainWindowTests
    <Fact>
    Public Sub SplashShowsTheLicenceStateAndHandsOnToTheMainWindow()
        ' Reset because an earlier test can leave it set, which would make Form1's start-up end
        ' the program.
        TerminateMe = False
        Dim s As New SplashScreen1
        ' Answers are armed before Show, because the splash opens the main window, whose start-up
        ' shows the modal Secret dialog.
        Answer(EnterKey("splash key"), Click("Yes"))
        s.Show()
        ' Cleared before the main window's InitTimer ticks, so start-up handles no command-line
        ' file.
        ArgInFile = ""
        Assert.Equal("Activation Required", s.LicenseLBL.Text)
        Dim main As Form1 = Nothing
        For Each f As Form In Application.OpenForms
            If TypeOf f Is Form1 Then main = f
        Next
        Assert.True(main.Visible)
        ' Waits both for the splash to be gone and for the main window's start-up tick to have
        ' run.
        Assert.True(Pump(Function() s.IsDisposed And Not main.InitTimer.Enabled))
        Assert.True(main.Visible)
        main.Close()
    End Sub

    ' A + file on the command line closes the splash at once, and the program goes on to the key.
    <Fact>
    Public Sub SplashClosedByAPlusArgumentLeavesTheProgramRunning()
        ' Runs the built program under mono; the Secret dialog's title proves that the program got
        ' past the splash.
        Assert.True(WindowOpens("001_cryptic", "cryptic.exe", "none.txt+", "Encryption Default Secret Key"))
    End Sub

    <Fact>
    Public Sub StartEncryptsTheWatchedFolders()
        Dim a As String = NewFolder(), b As String = NewFolder()
        NewFile("one", a, "one.txt")
        NewFile("other", a, "other.dat")
        NewFile("two", b, "two.txt")
        NewFile("three", Directory.CreateDirectory(Path.Combine(b, "sub")).FullName, "three.txt")
        NewFile("four", Directory.CreateDirectory(Path.Combine(a, "sub")).FullName, "four.txt")
        Dim f As Form1 = OpenMain("folder key")
        ' Folder a has "*.txt" and top level only, so a/sub/four.txt and other.dat must stay
        ' unencrypted.
        AddFolder(f, a, "*.txt")
        ' An empty filter becomes "*.*", and with subdirectories on, b/sub/three.txt is encrypted.
        AddFolder(f, b, "", True)
        Assert.True(RunWorker(f))
        Assert.True(File.Exists(Path.Combine(b, "sub", "three.txt+")))
        Assert.False(File.Exists(Path.Combine(a, "sub", "four.txt+")))
        Assert.True(File.Exists(Path.Combine(a, "one.txt+")))
        ' OpenMain cleared the saved options, so Eoptions restarts at 0 and the clear original is
        ' kept.
        Assert.True(File.Exists(Path.Combine(a, "one.txt")))
        Assert.False(File.Exists(Path.Combine(a, "other.dat+")))
        Assert.True(File.Exists(Path.Combine(b, "two.txt+")))
        Assert.True(Shown(f, "one.txt encrypted OK"))
        f.Close()
    End Sub

    <Fact>
    Public Sub DecryptModeGivesTheFilesBack()
        Etype = 0
        ' Eoptions 1 removes the clear file, leaving only the + file for the worker to decrypt.
        Eoptions = 1
        Dim a As String = NewFolder()
        ' The key is padded to 16 characters, matching what Secret builds from "decrypt key".
        EncryptData(0, NewFile("back again", a), textConverter.GetBytes("decrypt key     "), textConverter.GetBytes(Cryptic_Version))
        Dim f As Form1 = OpenMain("decrypt key")
        ' Decrypt mode, so FSWMethod searches this folder for "*.txt+".
        f.ModeCBX.SelectedIndex = 1
        AddFolder(f, a, "*.txt")
        Assert.True(RunWorker(f))
        Assert.Equal("back again", File.ReadAllText(Path.Combine(a, "file.txt")))
        Assert.True(Shown(f, "decrypted OK"))
        f.Close()
    End Sub

    <Fact>
    Public Sub WatchingEncryptsFilesThatArriveLater()
        Dim a As String = NewFolder()
        Dim f As Form1 = OpenMain("watch key")
        ' With this box unchecked, FSWMethod keeps a FileSystemWatcher open in encrypt mode.
        f.CurrentCB.Checked = False
        AddFolder(f, a, "")
        f.StartBTN.PerformClick()
        ' The condition is never true, so this waits 3 seconds while keeping the UI alive, giving
        ' the watcher time to start.
        Pump(Function() False, 3)
        File.WriteAllText(Path.Combine(a, "late.txt"), "late")
        ' New files go through SLOWqueue before FSWqueue, hence the long wait.
        Assert.True(Pump(Function() File.Exists(Path.Combine(a, "late.txt+")), 60))
        f.StopBTN.PerformClick()
        Assert.True(Pump(Function() f.StartBTN.Enabled, 30))
        f.Close()
    End Sub

    <Fact>
    Public Sub OneSelectedFolderRunsAloneAndTheSettingsStay()
        Dim a As String = NewFolder(), b As String = NewFolder()
        NewFile("a", a)
        NewFile("b", b)
        Dim f As Form1 = OpenMain("one key")
        AddFolder(f, a, "")
        AddFolder(f, b, "*.txt")
        ' Eoptions 2 removes the clear original, as file.txt in b shows below.
        f.EoptCBX.SelectedIndex = 2
        ' With item 1 selected, the worker runs only folder b, and folder a stays untouched.
        f.FoldersLV.Items(1).Selected = True
        Assert.True(RunWorker(f))
        Assert.False(File.Exists(Path.Combine(a, "file.txt+")))
        Assert.True(File.Exists(Path.Combine(b, "file.txt+")))
        Assert.False(File.Exists(Path.Combine(b, "file.txt")))
        f.Close()
        ' Set to 0 by hand so the later check proves that the value 2 came back from the registry.
        Eoptions = 0
        ' reset is False, so start-up reloads the saved folders and options.
        f = OpenMain("one key", False)
        Assert.Equal(2, f.FoldersLV.Items.Count)
        Assert.Equal(b, FSWfolder(1))
        Assert.Equal("*.txt", FSWfilter(1))
        Assert.Equal(2, Eoptions)
        f.Close()
    End Sub

    <Fact>
    Public Sub FileOnTheCommandLineIsDecryptedOrEncrypted()
        Etype = 0
        Eoptions = 1
        Dim name As String = NewFile("command line")
        EncryptData(0, name, textConverter.GetBytes("line key        "), textConverter.GetBytes(Cryptic_Version))
        ' Set before OpenMain, so the start-up tick decrypts it once the key is entered.
        ArgInFile = name & "+"
        Dim f As Form1 = OpenMain("line key")
        Assert.True(Shown(f, "decrypted OK"))
        Assert.Equal("command line", File.ReadAllText(name))
        f.Close()
        ' A name with no trailing + is encrypted instead.
        ArgInFile = NewFile("plain")
        f = OpenMain("line key")
        Assert.True(Shown(f, "encrypted OK"))
        f.Close()
    End Sub
End Class
