' Collects a secret key typed twice, checks that both entries match, and records whether it should
' be remembered, both in the shared SavKey and under Eoptions/save. Pressing Enter in either box
' and clicking OkBTN run the same checks and then close the form. Secret_FormClosing asks for
' confirmation, pads the key into the shared Ekey, and on Yes stores it through encryptDongle
' under Eoptions/dflt. Secret_Load reverses this with decryptDongle when SavKey is 1. Closing with
' both boxes empty, or choosing Cancel, sets TerminateMe.
Imports System.Text
Imports System.Security.Cryptography

Public Class Secret
    ''' <summary>
    ''' Set just before the mismatch message box and cleared at the end of the KeyUp handler, so the
    ''' handler does nothing while it is still running.
    ''' </summary>
    Dim inError As Boolean = False

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp, TextBox1.KeyUp
        If inError = True Then
            Exit Sub
        End If
        ' Only Enter acts. Other keys fall through to the reset of inError.
        If e.KeyCode = Keys.Enter Then
            TextBox2.Text = Trim$(TextBox2.Text)
            TextBox1.Text = Trim$(TextBox1.Text)
            Application.DoEvents()
            If TextBox1.Text.Length = 0 Then
                TextBox1.Focus()
            ElseIf TextBox2.Text.Length = 0 Then
                TextBox2.Focus()
            ElseIf StrComp(TextBox1.Text, TextBox2.Text, CompareMethod.Binary) <> 0 Then
                inError = True
                MsgBox("Both Secret Key Code entries MUST match before you can continue!", MsgBoxStyle.Exclamation, "ERROR")
                TextBox2.Text = ""
                TextBox1.Text = ""
                TextBox1.Focus()
            Else
                ' Only the remember choice is recorded here; the key bytes are written later, in
                ' Secret_FormClosing.
                If SaveKeyCB.Checked = True Then
                    SaveKey("Eoptions", "save", "1")
                    SavKey = 1
                Else
                    SaveKey("Eoptions", "save", "0")
                    SavKey = 0
                End If
                Me.Close()
            End If
        End If
        inError = False
    End Sub

    Private Sub Secret_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Both boxes empty means no key was given, so the program is flagged to terminate without
        ' asking.
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length = 0 Then
            TerminateMe = True
        Else
            Dim f As Integer = MsgBox("Are you sure about your Secret Key?" & vbCrLf & "YES = Continue" + vbCrLf & "No = Re-Enter Key Code" & vbCrLf & "CANCEL", MsgBoxStyle.YesNoCancel, "Confirmation Required!")
            If f = vbNo Then
                e.Cancel = True
                TextBox1.Focus()
            ElseIf f = vbYes Then
                Dim tmpS As String = TextBox1.Text
                ' Pads to 16 characters. For example, a 10-character key gets 6 trailing spaces;
                ' longer keys are kept whole.
                If tmpS.Length < 16 Then tmpS = tmpS & Space(16 - tmpS.Length)
                Ekey = textConverter.GetBytes(tmpS)
                Dim DEkey As Byte() = textConverter.GetBytes("                ")
                If SaveKeyCB.Checked = True Then
                    ' The encrypted DEkey is stored only when encryptDongle returns 0. Any other
                    ' result stores the blank buffer and turns saving off.
                    If encryptDongle(Ekey, DEkey) = 0 Then
                        SaveBinaryKey("Eoptions", "dflt", DEkey)
                        SaveKey("Eoptions", "save", "1")
                    Else
                        DEkey = textConverter.GetBytes("                ")
                        SaveBinaryKey("Eoptions", "dflt", DEkey)
                        SaveKey("Eoptions", "save", "0")
                    End If
                Else
                    ' With saving unchecked, the blank 16-space buffer replaces any stored key.
                    SaveBinaryKey("Eoptions", "dflt", DEkey)
                    SaveKey("Eoptions", "save", "0")
                End If
            ElseIf f = vbCancel Then
                TerminateMe = True
            End If
        End If
        ' The boxes are cleared on every path, including No where the close is cancelled, so the
        ' user must retype both entries.
        TextBox2.Text = ""
        TextBox1.Text = ""
    End Sub

    Private Sub Secret_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both keys start as 16 spaces, so they are the right length even when nothing is loaded.
        Dkey = textConverter.GetBytes("                ")
        Ekey = textConverter.GetBytes("                ")
        TextBox2.Text = ""
        TextBox1.Text = ""
        If SavKey = 1 Then
            Dim tmpK As Byte() = GetBinaryKey("Eoptions", "dflt")
            ' A nonzero result from decryptDongle falls back to spaces, which then fill both
            ' boxes.
            If decryptDongle(tmpK, Ekey) <> 0 Then
                Ekey = textConverter.GetBytes("                ")
            End If
            TextBox2.Text = textConverter.GetString(Ekey)
            TextBox1.Text = textConverter.GetString(Ekey)
            SaveKeyCB.Checked = True    'keeps the saved key unless the user unchecks it
        End If
        Me.Focus()
    End Sub

    Private Sub OkBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBTN.Click
        ' Runs the same checks as the Enter path, but without the inError guard.
        TextBox2.Text = Trim$(TextBox2.Text)
        TextBox1.Text = Trim$(TextBox1.Text)
        Application.DoEvents()
        If TextBox1.Text.Length = 0 Then
            TextBox1.Focus()
        ElseIf TextBox2.Text.Length = 0 Then
            TextBox2.Focus()
        ElseIf StrComp(TextBox1.Text, TextBox2.Text, CompareMethod.Binary) <> 0 Then
            MsgBox("Both Secret Key Code entries MUST match before you can continue!", MsgBoxStyle.Exclamation, "ERROR")
            TextBox2.Text = ""
            TextBox1.Text = ""
            TextBox1.Focus()
        Else
            If SaveKeyCB.Checked = True Then
                SaveKey("Eoptions", "save", "1")
                SavKey = 1
            Else
                SaveKey("Eoptions", "save", "0")
                SavKey = 0
            End If
            ' Closing raises Secret_FormClosing, which asks for confirmation and stores the key.
            Me.Close()
        End If
    End Sub
End Class
