Imports System.IO
Imports System.Security.Cryptography


Public Class Form1
    Public StartApplication As Boolean = False
    Public SplashDown As Boolean = True
    Public cmdlne As Boolean = False
    Public Etype As Integer = 0

    ' Decrypt Data thaat are read from File (InName) and write to File (OutName)
    ' Function gets destination filename (OutName) by trimming the "+" character off the filename, duh.
    Public Function ManDecryptData(ByVal inName As String, ByVal rijnKey As Byte(), ByVal rijnIV As Byte()) As String
        Dim msg As String = ""
        Dim fin, fout As FileStream
        Dim outName As String = ""
        Try
            Dim finCryptic As New FileInfo(inName)
            If Not finCryptic.Exists Then
                Return "ERR: file does NOT exist."
            End If
            If Mid(finCryptic.Name, finCryptic.Name.Length, 1) = "+" Then
                outName = finCryptic.DirectoryName & "\" & Mid(finCryptic.Name, 1, finCryptic.Name.Length - 1)
            Else
                Return "ERR: requires a '+' as last byte of filename to identify it as an encrypted file by this application."
            End If

            Dim foutFile As New FileInfo(outName)
            Dim ofilect As Long = 0
            Dim ofilemt As Long = 0
            Dim ifilect As Long = 0
            Dim ifilemt As Long = 0
            If foutFile.Exists Then
                ' If the decrypted file exists we can see if we will decrypt again
                ' using the date stamp. Note Windows only updates this stamp with one
                ' second held in two digits so there is/can be fuzzy overlap and this
                ' was anticipated in the encryption routine.
                ifilect = finCryptic.CreationTime.Ticks
                ofilect = foutFile.CreationTime.Ticks
                ifilemt = finCryptic.LastWriteTime.Ticks
                ofilemt = foutFile.LastWriteTime.Ticks
                If ifilect = ofilect And ifilemt = ofilemt Then
                    Return "OK: file date-time stamp indicated it's already been decrypted."
                ElseIf ifilect < ofilect Or ifilemt < ofilemt Then
                    Return "ERR: it appears an unencrypted file with a newer date already exists - Skip it."
                Else
                    foutFile.Delete()
                End If
            End If

            ' Input file
            fin = New FileStream(inName, FileMode.Open, FileAccess.Read)
            ' Output file
            fout = New FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
            fout.SetLength(0)

            Dim bin As Byte() = New Byte(100) {}  ' buffer
            Dim rdlen As Long = 0                 ' total num bytes read
            Dim totlen As Long = fin.Length       ' total length of input file
            Dim len As Int32                      ' num bytes to read
            Dim rij As Object

            If Etype = 0 Then
                ' TripleDES encryption object
                rij = New TripleDESCryptoServiceProvider
            Else
                ' Default symmetric algorithm
                ' Rijndael (AES) encryption object
                rij = SymmetricAlgorithm.Create
            End If

            Dim decStream As CryptoStream = New CryptoStream(fin, rij.CreateDecryptor(rijnKey, _
                        rijnIV), CryptoStreamMode.Read)

            Try
                ' Read from the decrypting stream and write to the output file
                ProgressBar1.Value = 0
                While (rdlen < totlen)
                    len = decStream.Read(bin, 0, 100)
                    If len = 0 Then Exit While
                    fout.Write(bin, 0, len)
                    rdlen = rdlen + len

                    ProgressBar1.Value = Math.Round(rdlen / totlen * 100, 0)
                End While
                msg = "OK"
            Catch ex As Exception
                msg = "ERR: " + ex.Message.ToString
            End Try
            Try
                decStream.Close()
                fin.Close()
            Catch ex2 As Exception
                fin.Close()
            End Try

            Try
                fout.Close()
            Catch ex3 As Exception
            End Try

            ' Try setting date-time stamp for later use
            foutFile = New FileInfo(outName)
            If foutFile.Exists Then
                If String.Compare(msg, "OK", True) = 0 Then
                    foutFile.CreationTime = finCryptic.CreationTime
                    foutFile.LastWriteTime = finCryptic.LastWriteTime
                Else
                    ' Something went wrong with the decryption process, delete the new file
                    foutFile.Delete()
                End If
            End If
        Catch ex As Exception
            msg = "ERR: " + ex.Message.ToString
            If fin IsNot Nothing Then fin.Close()
            If fout IsNot Nothing Then fout.Close() : File.Delete(outName)
        End Try

        ' Return the result message
        Return msg
    End Function

    Private Sub SelectFileBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectFileBTN.Click
        ProgressBar1.Value = 0
        SelectFileTBX.Text = ""

        ' Set filter options and filter index.
        OpenFileDialog1.Title = "Select File to Decrypt"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "CRYPTIC files (*+)|*+"
        OpenFileDialog1.FilterIndex = 0
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

        Dim Result As DialogResult

        ' Call the ShowDialog method to show the Open dialog
        ' box.
        Result = OpenFileDialog1.ShowDialog()

        ' The routine process if either proceed with the OK button or
        ' the Enter key has been pressed on the keyboard.
        If Result = DialogResult.OK Then
            If OpenFileDialog1.FileName.Length > 0 Then
                SelectFileTBX.Text = Trim(OpenFileDialog1.FileName)
                ArgInFile = SelectFileTBX.Text
                Timer1.Enabled = True
            End If
        End If
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        If ArgInFile.Length > 0 Then
            SelectFileTBX.Text = Trim(ArgInFile)
            ArgInFile = ""
            Application.DoEvents()

            ' We will see if the user is already logged on intil Dkey is set.
            ' Otherwise try show login form and wait for Login form to return
            ' quals to 16, if necessary
            Dim skylen As Integer = Dkey.Length
            If skylen <> 16 Then
                Dkey = textConverter.GetBytes("                ")
                DeKey.FormTitle = "Secret Key - Decrypt"
                DeKey.ShowDialog()
                Dkey = Tkey
            Else
                Dim Pass As String = textConverter.GetString(Dkey)
                Pass = Trim(Pass)
                If Pass.Length = 0 Then
                    DeKey.FormTitle = "Secret Key - Decrypt"
                    DeKey.ShowDialog()
                    Dkey = Tkey
                End If
            End If

            Application.DoEvents()
            Dim plainText As String = textConverter.GetString(Dkey)
            plainText = Trim(plainText)
            If plainText.Length = 0 Then
                'Error message would have been displayed by Login form, so...
                If cmdlne Then
                    End
                Else
                    Exit Sub
                End If

            Else
                If MsgBox("Decrypt File= " & SelectFileTBX.Text & " ?", _
                MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                    If cmdlne Then
                        End
                    Else
                        Exit Sub
                    End If
                End If

                Application.DoEvents()
                Dim aans As String = ManDecryptData(SelectFileTBX.Text, Dkey, Pkey)
                MsgBox(SelectFileTBX.Text + " -> " + aans, MsgBoxStyle.OkOnly, "RESULTS")
                SelectFileTBX.Text = ""
                ProgressBar1.Value = 0
                Dkey = textConverter.GetBytes("                ")
                If cmdlne Then
                    End
                End If
            End If

        Else
            End
        End If
    End Sub

    Private Sub InitTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitTimer.Tick
        If Not SplashDown Then
            Exit Sub
        End If

        If Not StartApplication Then
            Exit Sub
        End If

        InitTimer.Enabled = False
        Me.Text = Code_Name + "Quick Decrypt " + Code_Version + Cryptic_Version

        Pkey = textConverter.GetBytes(Cryptic_Version)
        Ekey = textConverter.GetBytes("                ")
        Dkey = textConverter.GetBytes("                ")
        Skey = textConverter.GetBytes("                ")
        Tkey = textConverter.GetBytes("                ")


        ' Check command line
        If My.Application.CommandLineArgs.Count > 0 Then

            ' Remember The command line Arg for "my.application.startupnextinstance"
            ArgInFile = Trim(My.Application.CommandLineArgs.Item(0))

            ' Validate File as a Cryptic file
            If Strings.Right(ArgInFile, 1) <> "+" Then
                MsgBox("ERR: requires a '+' as last byte of filename to identify it as an encrypted file by this application." + vbCrLf + ArgInFile, MsgBoxStyle.OkOnly, "ERROR")
                End
            End If

            If ArgInFile.Length > 0 Then
                cmdlne = True
                Timer1.Enabled = True
            End If
        End If

    End Sub

    Private Sub Form1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Dim frm As Form = sender
        If frm.Visible = True Then StartApplication = True
    End Sub
End Class
