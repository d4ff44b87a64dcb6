' cryptic's Secret dialog: the key entries, the confirmation and the saved default key.
Public Class SecretTests
    <Fact>
    Public Sub EntriesMustMatchAndYesBuildsThePaddedKey()
        Dim cleared As Boolean = False
        Dim titles As String = ""
        ' Records each dialog's title and closes it; the two mismatches below should each give a
        ' box titled ERROR.
        Dim closeBox As Action(Of Form) = Sub(f)
                                              titles &= f.Text & " "
                                              f.Close()
                                          End Sub
        Dim s As New Secret
        TerminateMe = False
        ' Entries that differ only in case do not match, at OK and at Enter.
        Answer(EnterKey("abc", "ABC"), closeBox,
               Sub(f)
                   ' Mismatched entries typed directly, to be followed by the Enter key instead of
                   ' OK.
                   s.TextBox1.Text = "abc"
                   s.TextBox2.Text = "ABC"
                   ' Enter in the second box, raised as the key raises it.
                   GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.TextBox2, {New KeyEventArgs(Keys.Enter)})
               End Sub, closeBox,
               EnterKey("abc", "abd"), Click("OK"),
               Sub(f)
                   ' After the mismatch "abc"/"abd" and its ERROR box, both entries must be empty
                   ' again.
                   cleared = s.TextBox1.Text = "" And s.TextBox2.Text = ""
                   EnterKey("abc")(f)
               End Sub,
               Click("No"), EnterKey("abc"), Click("Yes"))
        s.ShowDialog()
        Assert.Equal("ERROR ERROR ", titles)
        Assert.True(cleared)
        ' "abc" padded with 13 spaces to 16 characters.
        Assert.Equal("abc             ", textConverter.GetString(Ekey))
        Assert.False(TerminateMe)
    End Sub

    <Theory, InlineData(True), InlineData(False)>
    Public Sub CancelOrClosingEmptySetsTerminateMe(ByVal typed As Boolean)
        Dim s As New Secret
        TerminateMe = False
        ' With SavKey at 0, the dialog opens with empty entries.
        SavKey = 0
        If typed Then
            Answer(Sub(f)
                       s.TextBox1.Text = "abc"
                       s.TextBox2.Text = "abc"
                       ' Closing with matching entries but without pressing OK brings up a further
                       ' box, answered with Cancel.
                       s.Close()
                   End Sub, Click("Cancel"))
        Else
            Answer(Sub(f) s.Close())
        End If
        s.ShowDialog()
        Assert.True(TerminateMe)
        TerminateMe = False
    End Sub

    <Fact>
    Public Sub SavedKeyFillsTheDialogAtTheNextStart()
        Dim s As New Secret
        Answer(EnterKey("kept key", save:=True), Click("Yes"))
        s.ShowDialog()
        Assert.Equal("1", GetKey("Eoptions", "save"))
        ' The stored default key is not the raw Ekey bytes.
        Assert.NotEqual(Ekey, GetBinaryKey("Eoptions", "dflt"))
        ' Form1 normally reads this at start-up; with no main window, it is set here by hand.
        SavKey = CInt(GetKey("Eoptions", "save"))
        Dim entered As String = ""
        s = New Secret
        Answer(Sub(f)
                   entered = s.TextBox1.Text & "|" & s.TextBox2.Text & "|" & s.SaveKeyCB.Checked
                   s.OkBTN.PerformClick()
               End Sub, Click("Yes"))
        s.ShowDialog()
        ' The second dialog opens with the padded saved key in both entries and the box checked.
        Assert.Equal("kept key        |kept key        |True", entered)
        Assert.Equal("kept key        ", textConverter.GetString(Ekey))
        Assert.Equal("1", GetKey("Eoptions", "save"))
        ' Restored so that later tests open Secret with empty entries.
        SaveKey("Eoptions", "save", "0")
        SavKey = 0
    End Sub
End Class
