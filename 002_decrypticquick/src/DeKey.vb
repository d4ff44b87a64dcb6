Public Class DeKey
    Public FormTitle As String = ""

    Private Sub DeKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = FormTitle
        KeyTBX.Text = ""
        KeyTBX.Focus()
    End Sub

    Private Sub OkBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBTN.Click
        Me.Close()
    End Sub

    ' OK, Enter or closing the dialog: Tkey gets the key padded to 16, or 16 spaces when there is none.
    Private Sub DeKey_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim tmpS As String = Trim(KeyTBX.Text)
        If tmpS.Length = 0 Then
            MsgBox("A Secret Key is required to decrypt the file.", MsgBoxStyle.Exclamation, "ERROR")
        End If
        Tkey = textConverter.GetBytes(tmpS & Space(16 - tmpS.Length))
        KeyTBX.Text = ""
    End Sub
End Class
