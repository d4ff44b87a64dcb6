<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeKey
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
        Me.KeyTBX = New System.Windows.Forms.TextBox
        Me.OkBTN = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'KeyTBX
        '
        Me.KeyTBX.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyTBX.Location = New System.Drawing.Point(12, 12)
        Me.KeyTBX.MaxLength = 16
        Me.KeyTBX.Name = "KeyTBX"
        Me.KeyTBX.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.KeyTBX.Size = New System.Drawing.Size(173, 31)
        Me.KeyTBX.TabIndex = 0
        Me.KeyTBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OkBTN
        '
        Me.OkBTN.Location = New System.Drawing.Point(191, 15)
        Me.OkBTN.Name = "OkBTN"
        Me.OkBTN.Size = New System.Drawing.Size(52, 26)
        Me.OkBTN.TabIndex = 1
        Me.OkBTN.Text = "OK"
        Me.OkBTN.UseVisualStyleBackColor = True
        '
        'DeKey
        '
        Me.AcceptButton = Me.OkBTN
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(255, 55)
        Me.Controls.Add(Me.OkBTN)
        Me.Controls.Add(Me.KeyTBX)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DeKey"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Secret Key"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KeyTBX As System.Windows.Forms.TextBox
    Friend WithEvents OkBTN As System.Windows.Forms.Button

End Class
