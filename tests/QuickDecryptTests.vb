' Quick Decrypt (decryptic_quick): its window, DeKey, ManDecryptData and the command line.
Public Class QuickDecryptTests
    ''' <summary>
    ''' The same padded form that DeKey builds from "quick key" when closing.
    ''' </summary>
    Private ReadOnly key As Byte() = textConverter.GetBytes("quick key       ")

    ' A file that cryptic encrypts (Etype 0) with the same key and IV.
    Private Function CrypticFile(ByVal text As String) As String
        Etype = 0
        ' Eoptions 1 removes the clear file, so only the + file is left to decrypt.
        Eoptions = 1
        Dim name As String = NewFile(text)
        EncryptData(0, name, key, textConverter.GetBytes(Cryptic_Version))
        Return name
    End Function

    ' Quick Decrypt's window as its start-up leaves it, without the command-line check that ends the program.
    Private Function QuickForm(ByVal file As String) As decryptic_quick.Form1
        ' These are the globals of decryptic_quick's own copy of Globals, filled as its start-up
        ' fills them.
        decryptic_quick.Globals.Pkey = textConverter.GetBytes(decryptic_quick.Globals.Cryptic_Version)
        decryptic_quick.Globals.Dkey = textConverter.GetBytes("                ")
        decryptic_quick.Globals.ArgInFile = file
        Return New decryptic_quick.Form1
    End Function

    Private Function TypeKey(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   Dim d As decryptic_quick.DeKey = f
                   d.KeyTBX.Text = text
                   ' OK closes DeKey, and its FormClosing handler pads the typed text into Tkey.
                   d.OkBTN.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub SelectedFileIsDecryptedWithTheKeyFromDeKey()
        Dim name As String = CrypticFile("from cryptic")
        Dim q As decryptic_quick.Form1 = QuickForm(name & "+")
        ' The dialogs come in this order: the key, a Yes confirmation, then an OK message.
        Answer(TypeKey("quick key"), Click("Yes"), Click("OK"))
        ' Starting Timer1 runs what the program's start-up would run next.
        q.Timer1.Enabled = True
        ' Done once the clear file exists, Timer1 has stopped and the selected-file box is empty.
        Assert.True(Pump(Function() File.Exists(name) And Not q.Timer1.Enabled And q.SelectFileTBX.Text = ""))
        Assert.Equal("from cryptic", File.ReadAllText(name))
    End Sub

    <Fact>
    Public Sub EmptyKeyIsRefusedByDeKey()
        Dim name As String = CrypticFile("kept")
        Dim q As decryptic_quick.Form1 = QuickForm(name & "+")
        Dim confirmed As Boolean = False
        ' OK answers DeKey's empty-key message; the third step would only run if a confirmation
        ' followed.
        Answer(TypeKey(""), Click("OK"), Sub(f)
                                             confirmed = True
                                             Click("No")(f)
                                         End Sub)
        q.Timer1.Enabled = True
        ' Waits until the handed-over file is cleared and every window has closed.
        Assert.True(Pump(Function() decryptic_quick.Globals.ArgInFile = "" And Application.OpenForms.Count = 0, 20))
        Assert.False(confirmed)
        ' DeKey pads the empty text with Space(16), giving 16 spaces.
        Assert.Equal("                ", textConverter.GetString(decryptic_quick.Globals.Tkey))
        Assert.False(File.Exists(name))
    End Sub

    <Fact>
    Public Sub ManDecryptDataReportsItsFaults()
        Dim name As String = CrypticFile("payload")
        Dim iv As Byte() = textConverter.GetBytes(Cryptic_Version)
        ' ManDecryptData is called directly, without showing the window.
        Dim q As New decryptic_quick.Form1
        Assert.StartsWith("ERR", q.ManDecryptData(name & "+", textConverter.GetBytes("wrong key       "), iv))
        Assert.False(File.Exists(name))
        Assert.Equal("OK", q.ManDecryptData(name & "+", key, iv))
        Assert.Contains("already been decrypted", q.ManDecryptData(name & "+", key, iv))
        File.SetLastWriteTime(name, File.GetLastWriteTime(name).AddHours(1))
        Assert.Contains("newer date", q.ManDecryptData(name & "+", key, iv))
        Assert.Contains("requires a '+'", q.ManDecryptData(name, key, iv))
        ' Quick Decrypt writes "NOT" in capitals, unlike cryptic's "does not exist".
        Assert.Contains("does NOT exist", q.ManDecryptData(name & "x+", key, iv))
    End Sub

    ' The program started as its users start it: its title, and the command line with and without a + file.
    <Theory, InlineData("", "It's Cryptic Quick Decrypt Version 1.0.0.0 (build1)"), InlineData("plain.txt", "ERROR"), InlineData("file.txt+", "Secret Key - Decrypt")>
    Public Sub ProgramStartsAndReadsItsCommandLine(ByVal arg As String, ByVal title As String)
        ' With no argument the main window opens; a file without + gives an ERROR box; a + file
        ' asks for the key.
        Assert.True(WindowOpens("002_decrypticquick", "decryptic_quick.exe", arg, title))
    End Sub
End Class
