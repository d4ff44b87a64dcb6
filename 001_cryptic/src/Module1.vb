Imports System
Imports System.Text
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Collections.Generic

Module Module1

    ''' <summary>
    ''' Upper bounds, not counts: arrays declared with these constants have maxcryptors + 1 = 10 and
    ''' maxfolders + 1 = 20 slots, indexed from 0.
    ''' </summary>
    Public Const maxcryptors As Integer = 9
    Public Const maxfolders As Integer = 19
    Public EncryptMode As Boolean = True
    Public CurrentFilesOnly As Boolean = True
    ''' <summary>
    ''' Etype picks the cipher in both EncryptData and DecryptData. 0 gives TripleDES and any other
    ''' value gives the framework's default symmetric algorithm, so a file must be decrypted with
    ''' the same Etype, key and IV it was encrypted with.
    ''' </summary>
    Public Etype As Integer
    ''' <summary>
    ''' Eoptions decides what EncryptData does with the original file. 1 deletes it, 2 overwrites
    ''' every byte with '?' and then deletes it, and any other value keeps it.
    ''' </summary>
    Public Eoptions As Integer
    Public Doptions As Integer
    ''' <summary>
    ''' Roptions governs read-only originals. 0 clears the read-only flag so they can be deleted or
    ''' overwritten; any other value leaves them in place untouched.
    ''' </summary>
    Public Roptions As Integer
    Public SavKey As Integer = 0
    Public WrkThrd As WorkClass
    Public workerMainThread As Thread
    ''' <summary>
    ''' Each queue is wrapped by Queue.Synchronized, so a single Enqueue or Dequeue call takes the
    ''' queue's lock and may come from any thread. A check of Count followed by Dequeue is two calls
    ''' and still needs a lock of its own.
    ''' </summary>
    Public FSWqueue As Queue = Queue.Synchronized(New Queue)
    Public MSGqueue As Queue = Queue.Synchronized(New Queue)
    Public SLOWqueue As Queue = Queue.Synchronized(New Queue)
    Public CryptFile(maxcryptors) As String
    ''' <summary>
    ''' CryptStatus(index) holds the percent done for the slot passed as index to EncryptData or
    ''' DecryptData, so jobs running at the same time each need their own index from 0 to
    ''' maxcryptors.
    ''' </summary>
    Public CryptStatus(maxcryptors) As Integer
    Public CryptorThread(maxcryptors) As Thread
    Public FSWfolder(maxfolders) As String
    Public FSWfilter(maxfolders) As String
    Public FSWsubdir(maxfolders) As Boolean
    Public FSWactive(maxfolders) As Boolean
    Public FSWStartObj(maxfolders) As FSWClass
    Public FSWStartThread(maxfolders) As Thread
    Public FSWfunction As Integer

    ''' <summary>
    ''' Encrypts inName into a sibling file with "+" appended to its name and copies the original's
    ''' creation and last-write times onto it. It returns a status string that begins with "OK",
    ''' "WRN:" or "ERR:".
    ''' </summary>
    Public Function EncryptData(ByVal index As Integer, ByVal inName As String, ByVal rijnKey() As Byte, ByVal rijnIV() As Byte) As String
        Dim count As Integer
        Dim Data(100), Data2(100) As Byte
        Dim fileStreamIn As FileStream
        Dim fileStreamOut As FileStream
        Dim infi, infi2 As FileInfo
        Dim outName, toplevel As String
        Dim inLen, actLen As Long

        inLen = 0
        count = 0
        actLen = 0
        outName = ""
        toplevel = ""
        Try
            infi = New FileInfo(inName)
            ' A missing input returns at once, before CryptStatus is touched.
            If infi.Exists = False Then
                EncryptData = "ERR: File= " & inName & " does not exist."
                Exit Function
            End If
            ' For example, C:\a\b.txt becomes C:\a\b.txt+. DecryptData finds encrypted files by
            ' this trailing '+'.
            outName = infi.DirectoryName & "\" & infi.Name & "+"
            infi2 = New FileInfo(outName)
            ' Matching stamps mean the "+" file was produced by an earlier successful run, because
            ' the stamps are copied only after encryption finishes.
            If infi2.Exists Then
                If infi.CreationTime = infi2.CreationTime And infi.LastWriteTime = infi2.LastWriteTime Then
                    ' Even when encryption is skipped, Eoptions is still applied to the original,
                    ' so a rerun finishes deleting or wiping originals an earlier run left behind.
                    Select Case (Eoptions)
                        Case 1
                            If (infi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then    'Wants to remove it-ck for readonly
                                If Roptions = 0 Then
                                    ' Assigning Archive replaces the whole attribute set, which
                                    ' clears ReadOnly (and any Hidden or System flag) so that
                                    ' Delete can succeed.
                                    infi.Attributes = FileAttributes.Archive    'Kill readonly state
                                    infi.Delete()
                                Else
                                    'do nothing
                                End If
                            Else
                                infi.Delete()
                            End If
                        Case 2
                            ' Wipe progress counts down from 100 to 0.
                            CryptStatus(index) = 100
                            If (infi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then    'Wants to wipe it & folder-ck for readonly
                                If Roptions = 0 Then
                                    infi.Attributes = FileAttributes.Archive    'Kill readonly state
                                    fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.ReadWrite)
                                Else
                                    fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.Read)
                                End If
                            Else
                                fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.ReadWrite)
                            End If
                            ' The length is captured before overwriting starts and bounds the wipe
                            ' loop.
                            actLen = fileStreamIn.Length
                            If (infi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then    'Wants to wipe it & folder-ck for readonly
                                If Roptions = 0 Then
                                    infi.Attributes = FileAttributes.Archive    'Kill readonly state
                                    'now actually write-wipe it
                                    For inLen = 0 To Data.Length - 1   'so start at beginning of file
                                        Data(inLen) = Asc("?")  '63
                                    Next
                                    inLen = 0
                                    fileStreamIn.Seek(0, SeekOrigin.Begin)
                                    While inLen < actLen
                                        ' The read into Data2 only finds out how many bytes exist
                                        ' at this position. The stream then seeks back by count
                                        ' and overwrites the same range with '?', so the file
                                        ' length never changes. For example, with actLen 250 the
                                        ' passes write 100, 100 and 50 bytes, and the status reads
                                        ' 60, 20 and 0.
                                        count = fileStreamIn.Read(Data2, 0, 100)
                                        fileStreamIn.Seek(-count, SeekOrigin.Current)
                                        fileStreamIn.Write(Data, 0, count)
                                        inLen = inLen + count
                                        CryptStatus(index) = CInt(Math.Round(100 - inLen / actLen * 100, 0))
                                    End While
                                    fileStreamIn.Close()
                                    infi.Delete()
                                Else
                                    fileStreamIn.Close()
                                End If
                            Else
                                'now actually write-wipe it
                                For inLen = 0 To Data.Length - 1   'so start at beginning of file
                                    Data(inLen) = Asc("?")  '63
                                Next
                                inLen = 0
                                fileStreamIn.Seek(0, SeekOrigin.Begin)
                                While inLen < actLen
                                    count = fileStreamIn.Read(Data2, 0, 100)
                                    fileStreamIn.Seek(-count, SeekOrigin.Current)
                                    fileStreamIn.Write(Data, 0, count)
                                    inLen = inLen + count
                                    CryptStatus(index) = CInt(Math.Round(100 - inLen / actLen * 100, 0))
                                End While
                                fileStreamIn.Close()
                                infi.Delete()
                            End If
                    End Select
                    ' The skip path resets progress and reports OK without writing new output.
                    CryptStatus(index) = 0
                    toplevel = "OK File= " & inName & " date-time stamp indicated it's already been encrypted."
                    EncryptData = toplevel
                    Exit Function
                Else
                    ' A "+" file whose stamps differ is stale and is removed so it can be rebuilt
                    ' from the current original.
                    infi2.Delete()
                End If
            End If
            Try
                Try
                    ' Read/write access is needed only when Eoptions = 2, because this same stream
                    ' later wipes the original in place. Open failures such as a locked or denied
                    ' file return WRN rather than ERR.
                    If Eoptions = 2 Then    'wants to delete original, check for readonly if we need write access
                        If (infi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then    'Wants to delete to window, ck for readonly
                            If Roptions = 0 Then
                                infi.Attributes = FileAttributes.Archive    'Kill readonly state
                                fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.ReadWrite)
                            Else
                                fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.Read)
                            End If
                        Else
                            fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.ReadWrite)
                        End If
                    Else
                        fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.Read)
                    End If
                    actLen = fileStreamIn.Length
                Catch E As Exception
                    EncryptData = "WRN: File= " & inName & " >" & E.Message.ToString
                    Exit Function
                End Try
                ' OpenOrCreate followed by SetLength(0) truncates any leftover content.
                fileStreamOut = New FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
                fileStreamOut.SetLength(0)
                Dim encStream As CryptoStream
                Dim Encryptor As Object
                ' The key and IV arrays must suit the chosen algorithm's sizes; if they don't,
                ' CreateEncryptor throws into the catch below.
                If Etype = 0 Then
                    Encryptor = New TripleDESCryptoServiceProvider
                Else
                    Encryptor = SymmetricAlgorithm.Create
                End If
                encStream = New CryptoStream(fileStreamOut, Encryptor.CreateEncryptor(rijnKey, rijnIV), CryptoStreamMode.Write)
                ' Each pass reads up to 100 bytes and writes them through the CryptoStream. With
                ' actLen 250 the status goes 40, 80, 100.
                While inLen < actLen
                    count = fileStreamIn.Read(Data, 0, 100)
                    encStream.Write(Data, 0, count)
                    inLen = inLen + count
                    CryptStatus(index) = CInt(Math.Round(inLen / actLen * 100, 0))
                End While
                ' Closing encStream writes the final padded block. This must happen before the
                ' stamps are copied, because any later write would change LastWriteTime.
                encStream.Close()
                fileStreamOut.Close()
                ' A new FileInfo makes Exists reflect the file just written. Copying both stamps
                ' is what lets the top-of-function check and DecryptData recognise the pair.
                infi2 = New FileInfo(outName)
                If infi2.Exists Then
                    infi2.CreationTime = infi.CreationTime
                    infi2.LastWriteTime = infi.LastWriteTime
                End If
                ' The original is handled only after the output has been fully written and closed,
                ' so a failure during encryption leaves the original intact.
                Select Case (Eoptions)
                    Case 1  'delete original
                        ' The input stream is closed first so the original is not held open while
                        ' it is deleted.
                        fileStreamIn.Close()
                        If (infi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then    'Wants to remove it-ck for readonly
                            If Roptions = 0 Then
                                infi.Attributes = FileAttributes.Archive    'Kill readonly state
                                infi.Delete()
                            Else
                                'do nothing
                            End If
                        Else
                            infi.Delete()
                        End If
                    Case 2  'wipe out data area of original
                        ' This repeats the in-place '?' overwrite, using the read/write stream
                        ' opened for Eoptions = 2.
                        CryptStatus(index) = 100
                        If (infi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then    'Wants to wipe it & folder-ck for readonly
                            If Roptions = 0 Then
                                infi.Attributes = FileAttributes.Archive    'Kill readonly state
                                'now actually write-wipe it
                                For inLen = 0 To Data.Length - 1   'so start at beginning of file
                                    Data(inLen) = Asc("?")  '63
                                Next
                                inLen = 0
                                fileStreamIn.Seek(0, SeekOrigin.Begin)
                                While inLen < actLen
                                    count = fileStreamIn.Read(Data2, 0, 100)
                                    fileStreamIn.Seek(-count, SeekOrigin.Current)
                                    fileStreamIn.Write(Data, 0, count)
                                    inLen = inLen + count
                                    CryptStatus(index) = CInt(Math.Round(100 - inLen / actLen * 100, 0))
                                End While
                                fileStreamIn.Close()
                                infi.Delete()
                            Else
                                'do nothing
                            End If
                        Else
                            'now actually write-wipe it
                            For inLen = 0 To Data.Length - 1   'so start at beginning of file
                                Data(inLen) = Asc("?")  '63
                            Next
                            inLen = 0
                            fileStreamIn.Seek(0, SeekOrigin.Begin)
                            While inLen < actLen
                                count = fileStreamIn.Read(Data2, 0, 100)
                                fileStreamIn.Seek(-count, SeekOrigin.Current)
                                fileStreamIn.Write(Data, 0, count)
                                inLen = inLen + count
                                CryptStatus(index) = CInt(Math.Round(100 - inLen / actLen * 100, 0))
                            End While
                            fileStreamIn.Close()
                            infi.Delete()
                        End If
                End Select
                fileStreamIn.Close()
                toplevel = "OK File= " & inName & " encrypted OK"
            Catch E As Exception
                ' A partly written "+" file stays on disk. It never received the copied stamps, so
                ' the next run deletes and rebuilds it.
                If fileStreamIn IsNot Nothing Then fileStreamIn.Close()
                If fileStreamOut IsNot Nothing Then fileStreamOut.Close()
                toplevel = toplevel & "ERR: File= " & inName & " " & E.Message.ToString
            End Try
        Catch E As Exception
            toplevel = toplevel & "ERR: File= " & inName & " " & E.Message.ToString
        End Try
        ' Progress for the slot is reset after both success and caught errors.
        CryptStatus(index) = 0
        EncryptData = toplevel
    End Function

    ''' <summary>
    ''' Reverses EncryptData: the input name must end in '+', and the plaintext is written to the
    ''' same name without it. On success the encrypted file's stamps are copied onto the plaintext
    ''' file.
    ''' </summary>
    Public Function DecryptData(ByVal index As Integer, ByVal inName As String, ByVal rijnKey() As Byte, ByVal rijnIV() As Byte) As String
        Dim fileStreamIn, fileStreamOut As FileStream
        Dim infi, infi2 As FileInfo
        Dim clearName, toplevel As String
        Dim inLen, actLen, inCreateTicks, clearCreateTicks, inWriteTicks, clearWriteTicks As Long

        toplevel = ""
        Try
            infi = New FileInfo(inName)
            If infi.Exists = False Then
                DecryptData = "ERR: File= " & inName & " does not exist."
                Exit Function
            End If

            'see if decrypted version already exists, if so see if it's older/equal/newer than what exists-
            If Mid(infi.Name, infi.Name.Length, 1) = "+" Then
                clearName = infi.DirectoryName & "\" & Mid(infi.Name, 1, infi.Name.Length - 1)
            Else
                DecryptData = "ERR: File= " & inName & " requires a '+' as last byte of filename to identify it as an encrypted file by this application."
                Exit Function
            End If

            infi2 = New FileInfo(clearName)
            ' An existing clear file is compared by ticks. Equal stamps mean it is already
            ' decrypted. A clear file newer in either stamp is refused so its edits survive. Any
            ' other clear file is deleted and regenerated.
            If infi2.Exists Then
                inCreateTicks = infi.CreationTime.Ticks
                clearCreateTicks = infi2.CreationTime.Ticks
                inWriteTicks = infi.LastWriteTime.Ticks
                clearWriteTicks = infi2.LastWriteTime.Ticks
                If inCreateTicks = clearCreateTicks And inWriteTicks = clearWriteTicks Then
                    DecryptData = "OK File= " & inName & " date-time stamp indicated it's already been decrypted."
                    Exit Function
                End If
                If inCreateTicks < clearCreateTicks Or inWriteTicks < clearWriteTicks Then
                    ' Both unencrypted file and encrypted file are NEWER- not OK-skip to avoid inadvertant file destruction
                    DecryptData = "ERR: File= " & inName & " it appears an unencrypted file with a newer date already exists - Skip it."
                    Exit Function
                End If
                If infi.CreationTime = infi2.CreationTime And infi.LastWriteTime = infi2.LastWriteTime Then
                    DecryptData = "OK File= " & inName & " date-time stamp indicated it's already been decrypted."
                    Exit Function
                Else
                    infi2.Delete()
                End If
            End If

            fileStreamIn = New FileStream(inName, FileMode.Open, FileAccess.Read)
            fileStreamOut = New FileStream(clearName, FileMode.OpenOrCreate, FileAccess.Write)
            ' Truncates whatever the clear file held before.
            fileStreamOut.SetLength(0)

            'setup for decryption
            Dim encStream As CryptoStream
            Dim Decryptor As Object
            Dim WriteData(100) As Byte
            Dim len As Integer
            inLen = 0
            actLen = fileStreamIn.Length
            ' Etype must match the value used when the file was encrypted.
            If Etype = 0 Then
                Decryptor = New TripleDESCryptoServiceProvider
            Else
                Decryptor = SymmetricAlgorithm.Create
            End If
            encStream = New CryptoStream(fileStreamIn, Decryptor.CreateDecryptor(rijnKey, rijnIV), CryptoStreamMode.Read)
            Try
                ' inLen counts decrypted bytes, which are fewer than the ciphertext bytes because
                ' of padding, so the loop really ends when Read returns 0. For example, 250
                ' plaintext bytes under TripleDES's default PKCS7 padding become 256 encrypted
                ' bytes, so the status stops at round(250/256*100) = 98.
                While inLen < actLen
                    len = encStream.Read(WriteData, 0, 100)
                    If len = 0 Then Exit While
                    fileStreamOut.Write(WriteData, 0, len)
                    inLen = inLen + len
                    CryptStatus(index) = CInt(Math.Round(inLen / actLen * 100, 0))
                End While
                toplevel = "OK File= " & inName & " decrypted OK"
            Catch E As Exception
                toplevel = "ERR: File= " & inName & E.Message.ToString
            End Try
            Try
                ' Closing the CryptoStream can itself throw on a bad final block, so the catch
                ' closes the input stream separately.
                encStream.Close()
                fileStreamIn.Close()
            Catch E As Exception
                fileStreamIn.Close()
            End Try
            Try
                fileStreamOut.Close()
            Catch E As Exception
            End Try
            infi2 = New FileInfo(clearName)
            If infi2.Exists Then
                ' The output is kept only when the status begins with "OK", and then the stamps
                ' are copied so a rerun sees it as already decrypted. Otherwise the output is
                ' deleted.
                If Mid(toplevel, 1, 2) = "OK" Then
                    infi2.CreationTime = infi.CreationTime
                    infi2.LastWriteTime = infi.LastWriteTime
                Else
                    infi2.Delete()
                End If
            End If

        Catch E As Exception
            toplevel = "ERR: File= " & inName & E.Message.ToString
            If fileStreamIn IsNot Nothing Then fileStreamIn.Close()
            ' The colon puts File.Delete inside the single-line If, so the clear file is deleted
            ' only when its stream had been opened.
            If fileStreamOut IsNot Nothing Then fileStreamOut.Close() : File.Delete(clearName)
        End Try
        DecryptData = toplevel
    End Function

    ''' <summary>
    ''' Encrypts indata with 128-bit Rijndael in ECB mode, keyed by the ASCII bytes of RegOutKey.
    ''' outdata is replaced by the ciphertext, and the function returns 0 on success or 1 on any
    ''' exception.
    ''' </summary>
    Public Function encryptDongle(ByRef indata() As Byte, ByRef outdata() As Byte) As Integer
        Dim rtn As Integer
        Dim dongleIV(), dongleKey() As Byte
        Dim rijn As RijndaelManaged
        Dim asciiConv As New ASCIIEncoding
        rijn = New RijndaelManaged
        Try
            ' The key must come to exactly 16 ASCII bytes to match KeySize 128. Any other length
            ' makes the Key assignment throw, and the function returns 1.
            dongleKey = asciiConv.GetBytes(RegOutKey)
            rijn.BlockSize = 128
            rijn.FeedbackSize = 128
            rijn.KeySize = 128
            ' With no padding, indata's length must be a multiple of 16 or FlushFinalBlock throws
            ' and the function returns 1. The ciphertext is the same length as the input.
            rijn.Padding = PaddingMode.None
            rijn.Mode = CipherMode.ECB
            ' ECB uses no IV; one is generated only because CreateEncryptor takes one as an
            ' argument.
            rijn.GenerateIV()
            rijn.Key = dongleKey
            dongleIV = rijn.IV
            Dim encStream As CryptoStream
            Dim encryptor As ICryptoTransform = rijn.CreateEncryptor(dongleKey, dongleIV)
            Dim msOut As New MemoryStream
            encStream = New CryptoStream(msOut, encryptor, CryptoStreamMode.Write)
            encStream.Write(indata, 0, indata.Length)
            encStream.FlushFinalBlock()
            outdata = msOut.ToArray
            rtn = 0
        Catch E As Exception
            rtn = 1
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Inverse of encryptDongle, with the same key source and cipher settings; it returns 0 on
    ''' success or 1 on any exception.
    ''' </summary>
    Public Function decryptDongle(ByRef indata() As Byte, ByRef outdata() As Byte) As Integer
        Dim rtn As Integer
        Dim dongleIV(), dongleKey() As Byte
        Dim rijn As RijndaelManaged
        Dim asciiConv As New ASCIIEncoding
        rijn = New RijndaelManaged
        Try
            dongleKey = asciiConv.GetBytes(RegOutKey)
            rijn.BlockSize = 128
            rijn.FeedbackSize = 128
            rijn.KeySize = 128
            rijn.Padding = PaddingMode.None
            rijn.Mode = CipherMode.ECB
            rijn.GenerateIV()
            rijn.Key = dongleKey
            dongleIV = rijn.IV
            Dim decStream As CryptoStream
            Dim decryptor As ICryptoTransform = rijn.CreateDecryptor(dongleKey, dongleIV)
            ' The caller must allocate outdata. Read fills at most outdata.Length bytes and its
            ' returned count is discarded, so a 32-byte ciphertext needs a 32-byte outdata.
            Dim msIn As New MemoryStream(indata)
            decStream = New CryptoStream(msIn, decryptor, CryptoStreamMode.Read)
            decStream.Read(outdata, 0, outdata.Length)
            rtn = 0
        Catch E As Exception
            rtn = 1
        End Try
        Return rtn
    End Function
End Module
