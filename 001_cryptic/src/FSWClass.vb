Option Explicit On
' Queues the files of one watched folder, FSWfolder(FSWindex), and in encrypt mode with
' CurrentFilesOnly off keeps watching it for new or changed files until endthread is set.
Public Class FSWClass
    Public endthread As Boolean = False
    Public FSWindex As Integer = 0
    Private WithEvents fsw As FileSystemWatcher
    '===========================================================
    Public Sub FSWMethod()
        Dim di As New DirectoryInfo(FSWfolder(FSWindex))
        If Not di.Exists Then
            MSGqueue.Enqueue("ERR: Folder= " & FSWfolder(FSWindex) & " does not exist.")
            Exit Sub
        End If
        Dim opt As SearchOption = SearchOption.TopDirectoryOnly
        If FSWsubdir(FSWindex) Then opt = SearchOption.AllDirectories
        ' Decrypt mode looks for the + twins of the files that the filter names.
        Dim filter As String = FSWfilter(FSWindex)
        If Not EncryptMode And filter <> "*.*" Then filter &= "+"
        For Each fi As FileInfo In di.GetFiles(filter, opt)
            ' Encrypt mode takes the clear files, decrypt mode the + files.
            If (Mid(fi.Name, fi.Name.Length, 1) = "+") <> EncryptMode Then FSWqueue.Enqueue(fi.FullName)
        Next
        If EncryptMode And Not CurrentFilesOnly Then
            fsw = New FileSystemWatcher(di.FullName, FSWfilter(FSWindex))
            fsw.IncludeSubdirectories = FSWsubdir(FSWindex)
            fsw.EnableRaisingEvents = True
            Do While Not endthread
                Thread.Sleep(500)
            Loop
            fsw.EnableRaisingEvents = False
            fsw.Dispose()
        End If
    End Sub
    '===========================================================
    Private Sub fsw_Changed(ByVal sender As Object, ByVal e As FileSystemEventArgs) Handles fsw.Created, fsw.Changed
        ' MainWorkerMethod moves SLOWqueue into FSWqueue on its 16-pass cycle.
        If Mid(e.Name, e.Name.Length, 1) <> "+" And Not SLOWqueue.Contains(e.FullPath) Then SLOWqueue.Enqueue(e.FullPath)
    End Sub
End Class
