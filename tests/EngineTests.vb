' EncryptData, DecryptData and Reg: the rules that cryptic's jobs rest on.
Public Class EngineTests
    ''' <summary>
    ''' A 16-character key padded with spaces, the same shape Secret builds, for example "abc"
    ''' followed by 13 spaces.
    ''' </summary>
    Private ReadOnly key As Byte() = textConverter.GetBytes("engine key      ")
    ''' <summary>
    ''' The IV is built the same way Form1 builds Pkey at start-up.
    ''' </summary>
    Private ReadOnly iv As Byte() = textConverter.GetBytes(Cryptic_Version)

    <Theory, InlineData(0), InlineData(1)>
    Public Sub EncryptThenDecryptGivesTheFileBack(ByVal algorithm As Integer)
        ' Etype and Eoptions are shared globals that other tests change, so each test sets them
        ' first; tests run one at a time so they do not race on these globals.
        Etype = algorithm
        Eoptions = 0
        Dim name As String = NewFile("clear text")
        Assert.StartsWith("OK", EncryptData(0, name, key, iv))
        Assert.NotEqual(File.ReadAllBytes(name), File.ReadAllBytes(name & "+"))
        ' Deleted so that DecryptData writes the file anew; with the clear file still present it
        ' would report "already been decrypted".
        File.Delete(name)
        Assert.StartsWith("OK", DecryptData(0, name & "+", key, iv))
        Assert.Equal("clear text", File.ReadAllText(name))
    End Sub

    <Theory, InlineData(1), InlineData(2)>
    Public Sub DeleteAndWipeRemoveTheOriginal(ByVal opt As Integer)
        Etype = 0
        ' Options 1 and 2 both remove the clear original once its + twin is written.
        Eoptions = opt
        Dim name As String = NewFile("secret data")
        Assert.StartsWith("OK", EncryptData(0, name, key, iv))
        Assert.False(File.Exists(name))
        Assert.StartsWith("OK", DecryptData(0, name & "+", key, iv))
        Assert.Equal("secret data", File.ReadAllText(name))
    End Sub

    <Theory, InlineData(0, False), InlineData(1, True)>
    Public Sub ReadOnlyOriginalIsClearedOrLeft(ByVal ropt As Integer, ByVal kept As Boolean)
        Etype = 0
        Eoptions = 1
        ' With Eoptions 1, Roptions 0 still removes a read-only original, while Roptions 1 leaves
        ' it in place.
        Roptions = ropt
        Dim name As String = NewFile("read only")
        File.SetAttributes(name, FileAttributes.ReadOnly)
        Assert.StartsWith("OK", EncryptData(0, name, key, iv))
        Assert.Equal(kept, File.Exists(name))
    End Sub

    <Fact>
    Public Sub TwinWithTheSameStampsIsAlreadyEncrypted()
        Etype = 0
        Eoptions = 0
        Dim name As String = NewFile("twice")
        Assert.EndsWith("encrypted OK", EncryptData(0, name, key, iv))
        ' The second call finds a twin with the same stamps; NewFile's whole-second stamps keep
        ' that comparison exact.
        Assert.Contains("already been encrypted", EncryptData(0, name, key, iv))
        Assert.StartsWith("ERR", EncryptData(0, name & ".missing", key, iv))
    End Sub

    <Fact>
    Public Sub DecryptReportsItsFaults()
        Etype = 0
        Eoptions = 0
        Dim name As String = NewFile("payload")
        EncryptData(0, name, key, iv)
        Assert.Contains("already been decrypted", DecryptData(0, name & "+", key, iv))
        ' An hour newer than its twin, so decrypting refuses to overwrite the clear file.
        File.SetLastWriteTime(name, File.GetLastWriteTime(name).AddHours(1))
        Assert.Contains("newer date", DecryptData(0, name & "+", key, iv))
        Assert.Contains("requires a '+'", DecryptData(0, name, key, iv))
        Assert.Contains("does not exist", DecryptData(0, name & "x+", key, iv))
        File.Delete(name)
        ' A wrong key gives ERR and must leave no clear file behind.
        Assert.StartsWith("ERR", DecryptData(0, name & "+", textConverter.GetBytes("wrong key       "), iv))
        Assert.False(File.Exists(name))
    End Sub

    ' Over 2 GB, past what a 32-bit count holds: encrypt and wipe, then decrypt in cryptic and in Quick Decrypt,
    ' with AES (Etype 1), which takes a third of TripleDES's time.
    <Fact>
    Public Sub FileOverTwoGigabytesGoesBothWays()
        Etype = 1
        Eoptions = 2
        ' 2147483647 + 100 = 2147483747 bytes; the L suffix makes the sum Long, since Integer
        ' arithmetic would overflow.
        Dim size As Long = Int32.MaxValue + 100L
        Dim name As String = Path.Combine(NewFolder(), "big.bin")
        Using big As New FileStream(name, FileMode.Create)
            ' SetLength sizes the file without writing any data.
            big.SetLength(size)
        End Using
        Assert.StartsWith("OK", EncryptData(0, name, key, iv))
        Assert.False(File.Exists(name))
        Assert.StartsWith("OK", DecryptData(0, name & "+", key, iv))
        Assert.Equal(size, New FileInfo(name).Length)
        File.Delete(name)
        ' Quick Decrypt's form keeps its own Etype, so it is set to 1 to match the AES encryption.
        Dim q As New decryptic_quick.Form1 With {.Etype = 1}
        Assert.Equal("OK", q.ManDecryptData(name & "+", key, iv))
        Assert.Equal(size, New FileInfo(name).Length)
        Directory.Delete(Path.GetDirectoryName(name), True)
    End Sub

    <Fact>
    Public Sub RegKeepsValuesAndFolders()
        SaveKey("TestFolder", "text", "value")
        SaveBinaryKey("TestFolder", "bin", New Byte() {1, 2, 3})
        Assert.True(ExistKeyFolder("TestFolder"))
        Assert.Equal("value", GetKey("TestFolder", "text"))
        Assert.Equal(New Byte() {1, 2, 3}, GetBinaryKey("TestFolder", "bin"))
        RemoveKeyFolder("TestFolder")
        Assert.False(ExistKeyFolder("TestFolder"))
        ' After the folder is removed, GetKey falls back to the default it is given.
        Assert.Equal("none", GetKey("TestFolder", "text", "none"))
        ' Removing a folder that no longer exists must not throw.
        RemoveKeyFolder("TestFolder")
    End Sub
End Class
