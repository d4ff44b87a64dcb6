<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.SelectFileBTN = New System.Windows.Forms.Button
        Me.SelectFileTBX = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.InitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 33)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(406, 17)
        Me.ProgressBar1.TabIndex = 0
        '
        'SelectFileBTN
        '
        Me.SelectFileBTN.Location = New System.Drawing.Point(8, 7)
        Me.SelectFileBTN.Name = "SelectFileBTN"
        Me.SelectFileBTN.Size = New System.Drawing.Size(65, 20)
        Me.SelectFileBTN.TabIndex = 1
        Me.SelectFileBTN.Text = "Select File"
        Me.SelectFileBTN.UseVisualStyleBackColor = True
        '
        'SelectFileTBX
        '
        Me.SelectFileTBX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SelectFileTBX.Location = New System.Drawing.Point(79, 9)
        Me.SelectFileTBX.Name = "SelectFileTBX"
        Me.SelectFileTBX.Size = New System.Drawing.Size(335, 17)
        Me.SelectFileTBX.TabIndex = 2
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'InitTimer
        '
        Me.InitTimer.Enabled = True
        Me.InitTimer.Interval = 200
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 56)
        Me.Controls.Add(Me.SelectFileTBX)
        Me.Controls.Add(Me.SelectFileBTN)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(430, 90)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(430, 90)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "It's Cryptic Quick Decrypt"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents SelectFileBTN As System.Windows.Forms.Button
    Friend WithEvents SelectFileTBX As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents InitTimer As System.Windows.Forms.Timer

End Class
