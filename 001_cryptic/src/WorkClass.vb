' Coordinates worker threads: it starts a thread for each non-empty FSWfolder entry, then polls
' FSWqueue once a second and hands each queued file to a Cryptor on a free slot. CryptFile is the
' shared slot table: a non-empty entry marks that slot busy with that file, and both startCryptor
' and statusCryptor read it. MainWorkerMethod runs init first, loops until endthread is set, then
' signals the FSW threads to stop and waits until every CryptFile slot is empty.
Option Explicit On
Imports System.Threading
Partial Public Class WorkClass
    ''' <summary>
    ''' Ends the main loop here, and DoThreads(False) sets the same-named flag on each FSWStartObj
    ''' to ask that thread to stop.
    ''' </summary>
    Public endthread As Boolean = False
    Public threadcount As Integer = 0
    ''' <summary>
    ''' -1 starts threads for every folder entry; an index of 0 or more starts only that entry.
    ''' </summary>
    Public onethread As Integer = -1
    '===========================================================
    Public Sub DoThreads(ByVal What As Boolean)
        Dim l As Integer = FSWfolder.Length
        Do While (l > 0)
            l -= 1
            If Not FSWStartThread(l) Is Nothing Then
                If What = False Then
                    If FSWStartThread(l).IsAlive Then FSWStartObj(l).endthread = True
                Else
                    If Not FSWStartThread(l).IsAlive Then StartFSWThread(l)
                End If
            End If
        Loop
    End Sub
    '===========================================================
    Public Sub StartThreads()
        ' Empty folder entries get no thread and are not counted, so threadcount stays 0 when all
        ' entries are empty.
        Dim h As Integer = FSWfolder.Length
        Do While (h > 0)
            h -= 1
            If FSWfolder(h).Length > 0 Then
                StartFSWThread(h)
                threadcount += 1
            End If
        Loop
    End Sub
    '===========================================================
    Private Sub init()
        Dim a As Integer = FSWStartThread.Length
        Do While (a > 0)
            a -= 1
            FSWStartThread(a) = Nothing
            FSWStartObj(a) = Nothing
        Loop
        a = CryptFile.Length
        Do While (a > 0)
            a -= 1
            ' An empty string, not Nothing, marks a free slot, because startCryptor and
            ' statusCryptor call Length on each entry.
            CryptFile(a) = ""
            CryptorThread(a) = Nothing
        Loop
    End Sub
    '===========================================================
    Private Function startCryptor(ByVal fil As String) As Integer 'Same file in crypting already 
        Dim l As Integer = CryptFile.Length
        Do While (l > 0)
            l -= 1
            If StrComp(CryptFile(l), fil, CompareMethod.Text) = 0 Then Return -9
        Loop
        l = CryptFile.Length
        Do While (l > 0)
            l -= 1
            If CryptFile(l).Length = 0 Then Return l
        Loop
        Return -1       'All threads busy
    End Function
    '===========================================================
    Private Function statusCryptor() As Integer
        Dim l As Integer = CryptFile.Length
        Do While (l > 0)
            l -= 1
            If CryptFile(l).Length > 0 Then Return l
        Loop
        Return -1       'All threads finished
    End Function
    '===========================================================
    Public Sub MainWorkerMethod()
        Call init()     'reset structures        
        'start FSW threads
        Call DoThreads(True)
        '====================================================================
        If Not endthread Then
            If onethread < 0 Then
                StartThreads()
            Else
                If FSWfolder(onethread).Length > 0 Then
                    StartFSWThread(onethread)
                    threadcount += 1
                End If
            End If
            ' With no threads started there is nothing to process, so the loop is skipped.
            If threadcount = 0 Then endthread = True
        End If
        '--------------------------------------------------------------------
        Dim tmps As String = ""
        Dim countloop As Long = 0
        Dim CryptInd As Integer
        Dim tcount As Integer = 0
        While Not endthread
            Thread.Sleep(1000)
            '-------------------------------------------------------------
            Do While FSWqueue.Count > 0
                ' Peek, not Dequeue, so the file stays at the head of the queue when no slot is
                ' free.
                tmps = CStr(FSWqueue.Peek)
                CryptInd = startCryptor(tmps)
                If CryptInd < 0 Then
                    Select Case CryptInd
                        Case -1     'set waittime and sleep
                            MSGqueue.Enqueue("Waiting for a CRYPTOR thread file = " & tmps)
                            ' Each busy wait adds 2000 ms: 2000, 4000, 6000, 8000, 10000; 10000 is
                            ' not below 9999, so the wait then stays at 10 s.
                            If tcount < 9999 Then tcount += 2000
                            Thread.Sleep(tcount)
                            GoTo ExitLoop
                        Case Else   'file already processing
                            tcount = 0
                            tmps = CStr(FSWqueue.Dequeue)
                            MSGqueue.Enqueue("File= " & tmps & " already being processed !")
                    End Select
                Else
                    tcount = 0
                    tmps = CStr(FSWqueue.Dequeue)
                    ' The slot is marked busy before the thread starts, so the next queued file
                    ' sees it as taken.
                    CryptFile(CryptInd) = tmps
                    If EncryptMode Then
                        MSGqueue.Enqueue("Encrypt File= " & tmps)
                    Else
                        MSGqueue.Enqueue("Decrypt File= " & tmps)
                    End If
                    Dim wc As New Cryptor
                    ' The Cryptor gets only the slot index; the file name is held in CryptFile at
                    ' that index.
                    wc.CRYPTindex = CryptInd
                    CryptorThread(CryptInd) = New Thread(AddressOf wc.CrypticMethod)
                    CryptorThread(CryptInd).Priority = ThreadPriority.BelowNormal
                    CryptorThread(CryptInd).Start()
                    Thread.Sleep(50)
                End If
            Loop
            '-------------------------------------------------------------
ExitLoop:   countloop += 1
            ' True on every 16th pass, since countloop must reach 16, and each pass sleeps at
            ' least one second.
            If countloop > 15 And Not endthread Then
                countloop = 0
                tcount = 0
                ' In decrypt mode or with CurrentFilesOnly, the worker stops once the queue is
                ' empty. Otherwise it restarts stopped threads and moves SLOWqueue into FSWqueue
                ' for the next pass.
                If (Not EncryptMode) Or CurrentFilesOnly Then
                    If FSWqueue.Count = 0 Then endthread = True
                Else        'Handle later files before shutting down
                    Call DoThreads(True)    'restart threads
                    Do While SLOWqueue.Count > 0
                        tmps = CStr(SLOWqueue.Dequeue)
                        FSWqueue.Enqueue(tmps)
                    Loop
                End If
            End If
        End While
        '-------------------------------------------------------------
        'Need to wait for encrypting threads to finish
        Call DoThreads(False)           'stop threads
        ' This waits only for cryptor slots to empty, not for the FSW threads that were just
        ' signalled.
        While statusCryptor() >= 0
            Thread.Sleep(1000)
        End While
    End Sub

End Class
