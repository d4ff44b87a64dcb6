<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Secret
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.SaveKeyCB = New System.Windows.Forms.CheckBox
        Me.OkBTN = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(34, 45)
        Me.TextBox1.MaxLength = 16
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox1.Size = New System.Drawing.Size(173, 31)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TextBox1, "Secret key code used to encrypt files ")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(234, 44)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Your Secret Key will NOT be saved anywhere. Unless you check the option below. Th" & _
            "is is an added security option."
        Me.ToolTip1.SetToolTip(Me.Label1, "You can email your secret key to secretkey@keystore.example for storage incase you do fo" & _
                "rget it!")
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(34, 95)
        Me.TextBox2.MaxLength = 16
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox2.Size = New System.Drawing.Size(173, 31)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TextBox2, "verification field to check your typing of the secret key code")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(65, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Re-Enter Secret Key"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 300
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(237, 33)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Secret Key used to encrypt files, if you change this key all files encrypted will" & _
            " use this new key!"
        Me.ToolTip1.SetToolTip(Me.Label3, "You can email your secret key to secretkey@keystore.example for storage incase you do fo" & _
                "rget it!")
        '
        'SaveKeyCB
        '
        Me.SaveKeyCB.Location = New System.Drawing.Point(34, 186)
        Me.SaveKeyCB.Name = "SaveKeyCB"
        Me.SaveKeyCB.Size = New System.Drawing.Size(204, 35)
        Me.SaveKeyCB.TabIndex = 6
        Me.SaveKeyCB.TabStop = False
        Me.SaveKeyCB.Text = "Save Default Secret Key. Automatically Load Saved Secret Key"
        Me.SaveKeyCB.UseVisualStyleBackColor = True
        '
        'OkBTN
        '
        Me.OkBTN.Location = New System.Drawing.Point(95, 227)
        Me.OkBTN.Name = "OkBTN"
        Me.OkBTN.Size = New System.Drawing.Size(52, 26)
        Me.OkBTN.TabIndex = 7
        Me.OkBTN.TabStop = False
        Me.OkBTN.Text = "OK"
        Me.OkBTN.UseVisualStyleBackColor = True
        '
        'Secret
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(250, 264)
        Me.Controls.Add(Me.OkBTN)
        Me.Controls.Add(Me.SaveKeyCB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(260, 300)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(260, 300)
        Me.Name = "Secret"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Encryption Default Secret Key"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SaveKeyCB As System.Windows.Forms.CheckBox
    Friend WithEvents OkBTN As System.Windows.Forms.Button

End Class
