' Test helpers: answer the modal dialogs that open on the test's thread, pump the message loop,
' make test files and open cryptic's main window as its splash does.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Dialogs
    Private t As Timer

    ' Applies one step to each modal dialog that comes to the top, in order; an earlier test's steps are dropped.
    Public Sub Answer(ByVal ParamArray steps() As Action(Of Form))
        Dim todo As New Queue(Of Action(Of Form))(steps)
        Dim last As Form = Nothing
        If t IsNot Nothing Then t.Stop()
        Dim mine As New Timer With {.Interval = 200}
        t = mine
        AddHandler mine.Tick, Sub()
                                  Dim top As Form = Nothing
                                  For Each f As Form In Application.OpenForms
                                      If f.Visible And f.Modal Then top = f
                                  Next
                                  If top Is Nothing Or top Is last Then Exit Sub
                                  last = top
                                  If todo.Count = 0 Then
                                      mine.Stop()
                                  Else
                                      ' Run after this tick, since a step may open another modal dialog.
                                      Dim [step] As Action(Of Form) = todo.Dequeue()
                                      top.BeginInvoke([step], top)
                                  End If
                              End Sub
        mine.Start()
    End Sub

    ' A step that clicks the button with this caption.
    Public Function Click(ByVal caption As String) As Action(Of Form)
        Return Sub(f) Find(f, caption).PerformClick()
    End Function

    Private Function Find(ByVal c As Control, ByVal caption As String) As Button
        For Each k As Control In c.Controls
            If TypeOf k Is Button AndAlso k.Text.Replace("&", "") = caption Then Return k
            Dim b As Button = Find(k, caption)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ' A step that types the key in both entries of cryptic's Secret dialog and presses OK.
    Public Function EnterKey(ByVal key1 As String, Optional ByVal key2 As String = Nothing, Optional ByVal save As Boolean = False) As Action(Of Form)
        Return Sub(f)
                   Dim s As Secret = f
                   s.SaveKeyCB.Checked = save
                   s.TextBox1.Text = key1
                   s.TextBox2.Text = If(key2, key1)
                   s.OkBTN.PerformClick()
               End Sub
    End Function

    Public Function Pump(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim till As Date = Now.AddSeconds(seconds)
        Do Until done() Or Now > till
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return done()
    End Function

    Public Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "sectest-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' A file with whole-second stamps, which keep their value when copied under Mono.
    Public Function NewFile(ByVal text As String, Optional ByVal folder As String = Nothing, Optional ByVal name As String = "file.txt") As String
        Dim p As String = Path.Combine(If(folder, NewFolder()), name)
        File.WriteAllText(p, text)
        Dim stamp As New Date(2026, 1, 2, 3, 4, 5)
        File.SetCreationTime(p, stamp)
        File.SetLastWriteTime(p, stamp)
        Return p
    End Function

    ' Clears the saved settings and shared state, then opens the main window, which enters the key at start-up.
    Public Function OpenMain(ByVal key As String, Optional ByVal reset As Boolean = True) As Form1
        If reset Then
            RemoveKeyFolder("Eoptions")
            For i As Integer = 0 To maxfolders
                RemoveKeyFolder("Folder" & i)
            Next
        End If
        MSGqueue.Clear()
        TerminateMe = False
        Dim f As New Form1
        Answer(EnterKey(key), Click("Yes"))
        f.Show()
        Assert.True(Pump(Function() Not f.InitTimer.Enabled))
        Return f
    End Function

    Public Sub AddFolder(ByVal f As Form1, ByVal folder As String, ByVal filter As String, Optional ByVal subdir As Boolean = False)
        f.FolderTBX.Text = folder
        f.FilterTBX.Text = filter
        f.SubdirCB.Checked = subdir
        f.AddBTN.PerformClick()
    End Sub

    ' Presses Start and waits for the worker to end; True when it ended in time.
    Public Function RunWorker(ByVal f As Form1) As Boolean
        f.StartBTN.PerformClick()
        Return Pump(Function() f.StartBTN.Enabled, 90)
    End Function

    Public Function Shown(ByVal f As Form1, ByVal text As String) As Boolean
        For Each m As Object In f.MsgLB.Items
            If CStr(m).Contains(text) Then Return True
        Next
        Return False
    End Function

    ' Starts a program's own build (tests/bin/<configuration>/net48 -> <project>/src/bin/<configuration>/net48)
    ' as its users do, and tells whether a window with this title opens within 30 seconds.
    Public Function WindowOpens(ByVal project As String, ByVal exe As String, ByVal arg As String, ByVal title As String) As Boolean
        Dim here As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c))
        exe = Path.Combine(here.Parent.Parent.Parent.Parent.FullName, project, "src", "bin", here.Parent.Name, "net48", exe)
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & arg) With {.UseShellExecute = False})
        Try
            Return Pump(Function() WindowTitles().Contains("""" & title & """"), 30)
        Finally
            If Not p.HasExited Then p.Kill()
        End Try
    End Function

    Private Function WindowTitles() As String
        Dim x As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim s As String = x.StandardOutput.ReadToEnd()
        x.WaitForExit()
        Return s
    End Function
End Module
