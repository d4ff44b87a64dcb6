''' <summary>
''' The main window of cryptic. At start-up it restores the saved options and folder list from the
''' registry, asks for the key through Secret, and handles any file named on the command line. Add
''' and Remove keep the FSWfolder, FSWfilter and FSWsubdir arrays and the registry in step with the
''' list. Start runs WorkClass.MainWorkerMethod on its own thread, and Stop or closing the window
''' sets that worker's endthread flag. Timer1 moves MSGqueue into the message list and shows the
''' progress of each busy cryptor slot.
''' </summary>
Public Class Form1
    Public SplashDown As Boolean = True

    Private Sub InitTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitTimer.Tick
        ' Disabled before anything else so this one-shot start-up cannot run twice while the modal
        ' Secret dialog below pumps messages.
        InitTimer.Enabled = False
        If Not SplashDown Then
            ' The splash closes itself only for an unlimited licence or a + file on the command line.
            For Each f As Form In Application.OpenForms
                If TypeOf f Is SplashScreen1 Then
                    f.Close()
                    Exit For
                End If
            Next
            SplashDown = True
        End If

        ' Set before any encrypt or decrypt below, including the one for a command-line file.
        Pkey = textConverter.GetBytes(Cryptic_Version)
        ' Read before Secret opens; SecretTests show that with save at 1 the dialog opens already
        ' filled with the saved key.
        SavKey = CInt(GetKey("Eoptions", "save", "0"))
        ' Each assignment raises Options_Changed, which returns early until EtypeCBX gets an index
        ' on the last of these lines, so the handler copies and saves all five values just once.
        ModeCBX.SelectedIndex = CInt(GetKey("Eoptions", "mode", "0"))
        CurrentCB.Checked = CBool(GetKey("Eoptions", "current", "True"))
        EoptCBX.SelectedIndex = CInt(GetKey("Eoptions", "eopt", "0"))
        RoptCBX.SelectedIndex = CInt(GetKey("Eoptions", "ropt", "0"))
        EtypeCBX.SelectedIndex = CInt(GetKey("Eoptions", "etype", "0"))
        ' Slots run from 0 to maxfolders, and missing registry folders are skipped, so gaps close
        ' up: if only Folder0 and Folder2 exist, they become list items 0 and 1.
        For i As Integer = 0 To maxfolders
            If ExistKeyFolder("Folder" & i) Then AddFolder(GetKey("Folder" & i, "path"), GetKey("Folder" & i, "filter", "*.*"), GetKey("Folder" & i, "subdir", "False"))
        Next
        ' Rewrites the closed-up list as Folder0, Folder1 and so on, and drops any leftover
        ' higher-numbered folders from the registry.
        SaveFolders()

        ' Secret either sets Ekey or sets TerminateMe when it is cancelled or closed empty, and
        ' End then stops the whole program.
        Secret.ShowDialog()
        If TerminateMe Then End

        ' A file named on the command line: a + file is decrypted, another file encrypted.
        If ArgInFile.Length > 0 Then
            ' Only the last character counts: "none.txt+" is decrypted, while "none.txt" or
            ' "a+.txt" is encrypted. The work uses slot 0 and runs on this thread, so the result
            ' goes straight into the list.
            If Mid(ArgInFile, ArgInFile.Length, 1) = "+" Then
                MsgLB.Items.Add(DecryptData(0, ArgInFile, Ekey, Pkey))
            Else
                MsgLB.Items.Add(EncryptData(0, ArgInFile, Ekey, Pkey))
            End If
            ' Cleared so that a Form1 opened later in the same process does not handle the file
            ' again.
            ArgInFile = ""
        End If
    End Sub

    Private Sub Options_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeCBX.SelectedIndexChanged, CurrentCB.CheckedChanged, EoptCBX.SelectedIndexChanged, RoptCBX.SelectedIndexChanged, EtypeCBX.SelectedIndexChanged
        If EtypeCBX.SelectedIndex < 0 Then Exit Sub 'still loading: EtypeCBX is set last
        ' Index 0 encrypts and any other index decrypts; the tests use index 1 for decryption.
        EncryptMode = (ModeCBX.SelectedIndex = 0)
        CurrentFilesOnly = CurrentCB.Checked
        Eoptions = EoptCBX.SelectedIndex
        Roptions = RoptCBX.SelectedIndex
        Etype = EtypeCBX.SelectedIndex
        ' Saved on every change under Eoptions, and the start-up lines above read these keys back
        ' at the next start.
        SaveKey("Eoptions", "mode", CStr(ModeCBX.SelectedIndex))
        SaveKey("Eoptions", "current", CStr(CurrentFilesOnly))
        SaveKey("Eoptions", "eopt", CStr(Eoptions))
        SaveKey("Eoptions", "ropt", CStr(Roptions))
        SaveKey("Eoptions", "etype", CStr(Etype))
    End Sub

    Private Sub AddFolder(ByVal folder As String, ByVal filter As String, ByVal subdir As String)
        ' The list takes at most maxfolders + 1 folders, one for each slot from 0 to maxfolders.
        ' An empty folder name is ignored without a message.
        If folder.Length = 0 Or FoldersLV.Items.Count > maxfolders Then Exit Sub
        ' In decrypt mode, FSWMethod searches with "*.*" as it is and does not add a "+" to it.
        If filter.Length = 0 Then filter = "*.*"
        Dim it As ListViewItem = FoldersLV.Items.Add(folder)
        it.SubItems.Add(filter)
        ' Kept as the text "True" or "False", which SaveFolders turns back into a Boolean with
        ' CBool.
        it.SubItems.Add(subdir)
    End Sub

    ' Fills FSWfolder, FSWfilter and FSWsubdir from the list and keeps each folder in the registry.
    Private Sub SaveFolders()
        For i As Integer = 0 To maxfolders
            If i < FoldersLV.Items.Count Then
                FSWfolder(i) = FoldersLV.Items(i).Text
                FSWfilter(i) = FoldersLV.Items(i).SubItems(1).Text
                FSWsubdir(i) = CBool(FoldersLV.Items(i).SubItems(2).Text)
                SaveKey("Folder" & i, "path", FSWfolder(i))
                SaveKey("Folder" & i, "filter", FSWfilter(i))
                SaveKey("Folder" & i, "subdir", CStr(FSWsubdir(i)))
            Else
                ' Slots past the end of the list are emptied and their registry folder removed, so
                ' a removed folder does not come back at the next start.
                FSWfolder(i) = ""
                If ExistKeyFolder("Folder" & i) Then RemoveKeyFolder("Folder" & i)
            End If
        Next
    End Sub

    Private Sub AddBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBTN.Click
        AddFolder(Trim(FolderTBX.Text), Trim(FilterTBX.Text), CStr(SubdirCB.Checked))
        SaveFolders()
        FolderTBX.Text = ""
        FilterTBX.Text = ""
    End Sub

    Private Sub RemoveBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBTN.Click
        ' Only the first selected item is removed; SaveFolders then moves each later folder down
        ' one slot.
        If FoldersLV.SelectedItems.Count > 0 Then FoldersLV.Items.Remove(FoldersLV.SelectedItems(0))
        SaveFolders()
    End Sub

    Private Sub SecretBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecretBTN.Click
        Secret.ShowDialog()
    End Sub

    Private Sub StartBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartBTN.Click
        ' A new WorkClass is made for each run; StopBTN and FormClosing reach the running one
        ' through WrkThrd.
        WrkThrd = New WorkClass
        ' The selected folder alone, or all of them.
        If FoldersLV.SelectedIndices.Count > 0 Then WrkThrd.onethread = FoldersLV.SelectedIndices(0)
        ' The worker runs off the UI thread and reports through MSGqueue, which Timer1_Tick
        ' drains.
        workerMainThread = New Thread(AddressOf WrkThrd.MainWorkerMethod)
        workerMainThread.Start()
        ' Start stays disabled until Timer1_Tick sees the worker thread end, so this window starts
        ' one worker at a time.
        StartBTN.Enabled = False
    End Sub

    Private Sub StopBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBTN.Click
        ' Only sets the flag; the worker ends by itself, and Timer1_Tick then enables Start again.
        If Not WrkThrd Is Nothing Then WrkThrd.endthread = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Do While MSGqueue.Count > 0
            ' Add returns the index of the new item, so assigning it to TopIndex scrolls the list
            ' to the newest message.
            MsgLB.TopIndex = MsgLB.Items.Add(MSGqueue.Dequeue)
        Loop
        ' Rebuilt on each tick; Cryptor empties its CryptFile slot when it finishes, so a done
        ' file drops out. A slot at 40 for "a.txt" shows as "40% a.txt".
        StatusLB.Items.Clear()
        For i As Integer = 0 To maxcryptors
            If Len(CryptFile(i)) > 0 Then StatusLB.Items.Add(CryptStatus(i) & "% " & CryptFile(i))
        Next
        ' OrElse is needed because workerMainThread is Nothing until the first Start.
        If workerMainThread Is Nothing OrElse Not workerMainThread.IsAlive Then StartBTN.Enabled = True
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only signals the worker and does not wait for it to end.
        If Not WrkThrd Is Nothing Then WrkThrd.endthread = True
    End Sub
End Class
