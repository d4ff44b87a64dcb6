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
        Me.Label1 = New System.Windows.Forms.Label
        Me.FolderTBX = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FilterTBX = New System.Windows.Forms.TextBox
        Me.SubdirCB = New System.Windows.Forms.CheckBox
        Me.AddBTN = New System.Windows.Forms.Button
        Me.RemoveBTN = New System.Windows.Forms.Button
        Me.FoldersLV = New System.Windows.Forms.ListView
        Me.ModeCBX = New System.Windows.Forms.ComboBox
        Me.CurrentCB = New System.Windows.Forms.CheckBox
        Me.EoptCBX = New System.Windows.Forms.ComboBox
        Me.RoptCBX = New System.Windows.Forms.ComboBox
        Me.EtypeCBX = New System.Windows.Forms.ComboBox
        Me.SecretBTN = New System.Windows.Forms.Button
        Me.StartBTN = New System.Windows.Forms.Button
        Me.StopBTN = New System.Windows.Forms.Button
        Me.StatusLB = New System.Windows.Forms.ListBox
        Me.MsgLB = New System.Windows.Forms.ListBox
        Me.FolderCH = New System.Windows.Forms.ColumnHeader
        Me.FilterCH = New System.Windows.Forms.ColumnHeader
        Me.SubdirCH = New System.Windows.Forms.ColumnHeader
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.InitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 13)
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Folder"
        '
        'FolderTBX
        '
        Me.FolderTBX.Location = New System.Drawing.Point(48, 10)
        Me.FolderTBX.Size = New System.Drawing.Size(250, 20)
        Me.FolderTBX.Name = "FolderTBX"
        Me.FolderTBX.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(306, 13)
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Filter"
        '
        'FilterTBX
        '
        Me.FilterTBX.Location = New System.Drawing.Point(338, 10)
        Me.FilterTBX.Size = New System.Drawing.Size(60, 20)
        Me.FilterTBX.Name = "FilterTBX"
        Me.FilterTBX.TabIndex = 3
        '
        'SubdirCB
        '
        Me.SubdirCB.Location = New System.Drawing.Point(405, 10)
        Me.SubdirCB.Size = New System.Drawing.Size(80, 20)
        Me.SubdirCB.Name = "SubdirCB"
        Me.SubdirCB.TabIndex = 4
        Me.SubdirCB.Text = "Subfolders"
        Me.SubdirCB.UseVisualStyleBackColor = True
        '
        'AddBTN
        '
        Me.AddBTN.Location = New System.Drawing.Point(490, 9)
        Me.AddBTN.Size = New System.Drawing.Size(50, 22)
        Me.AddBTN.Name = "AddBTN"
        Me.AddBTN.TabIndex = 5
        Me.AddBTN.Text = "Add"
        Me.AddBTN.UseVisualStyleBackColor = True
        '
        'RemoveBTN
        '
        Me.RemoveBTN.Location = New System.Drawing.Point(544, 9)
        Me.RemoveBTN.Size = New System.Drawing.Size(56, 22)
        Me.RemoveBTN.Name = "RemoveBTN"
        Me.RemoveBTN.TabIndex = 6
        Me.RemoveBTN.Text = "Remove"
        Me.RemoveBTN.UseVisualStyleBackColor = True
        '
        'FoldersLV
        '
        Me.FoldersLV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FolderCH, Me.FilterCH, Me.SubdirCH})
        Me.FoldersLV.FullRowSelect = True
        Me.FoldersLV.HideSelection = False
        Me.FoldersLV.MultiSelect = False
        Me.FoldersLV.View = System.Windows.Forms.View.Details
        Me.FoldersLV.Location = New System.Drawing.Point(8, 38)
        Me.FoldersLV.Size = New System.Drawing.Size(592, 110)
        Me.FoldersLV.Name = "FoldersLV"
        Me.FoldersLV.TabIndex = 7
        '
        'ModeCBX
        '
        Me.ModeCBX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModeCBX.Items.AddRange(New Object() {"Encrypt", "Decrypt"})
        Me.ModeCBX.Location = New System.Drawing.Point(8, 156)
        Me.ModeCBX.Size = New System.Drawing.Size(80, 21)
        Me.ModeCBX.Name = "ModeCBX"
        Me.ModeCBX.TabIndex = 8
        '
        'CurrentCB
        '
        Me.CurrentCB.Checked = True
        Me.CurrentCB.Location = New System.Drawing.Point(96, 156)
        Me.CurrentCB.Size = New System.Drawing.Size(120, 21)
        Me.CurrentCB.Name = "CurrentCB"
        Me.CurrentCB.TabIndex = 9
        Me.CurrentCB.Text = "Current files only"
        Me.CurrentCB.UseVisualStyleBackColor = True
        '
        'EoptCBX
        '
        Me.EoptCBX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EoptCBX.Items.AddRange(New Object() {"Keep original", "Delete original", "Wipe and delete original"})
        Me.EoptCBX.Location = New System.Drawing.Point(220, 156)
        Me.EoptCBX.Size = New System.Drawing.Size(150, 21)
        Me.EoptCBX.Name = "EoptCBX"
        Me.EoptCBX.TabIndex = 10
        '
        'RoptCBX
        '
        Me.RoptCBX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RoptCBX.Items.AddRange(New Object() {"Clear read-only", "Leave read-only"})
        Me.RoptCBX.Location = New System.Drawing.Point(376, 156)
        Me.RoptCBX.Size = New System.Drawing.Size(130, 21)
        Me.RoptCBX.Name = "RoptCBX"
        Me.RoptCBX.TabIndex = 11
        '
        'EtypeCBX
        '
        Me.EtypeCBX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EtypeCBX.Items.AddRange(New Object() {"TripleDES", "Default"})
        Me.EtypeCBX.Location = New System.Drawing.Point(512, 156)
        Me.EtypeCBX.Size = New System.Drawing.Size(88, 21)
        Me.EtypeCBX.Name = "EtypeCBX"
        Me.EtypeCBX.TabIndex = 12
        '
        'SecretBTN
        '
        Me.SecretBTN.Location = New System.Drawing.Point(8, 185)
        Me.SecretBTN.Size = New System.Drawing.Size(80, 24)
        Me.SecretBTN.Name = "SecretBTN"
        Me.SecretBTN.TabIndex = 13
        Me.SecretBTN.Text = "Secret Key"
        Me.SecretBTN.UseVisualStyleBackColor = True
        '
        'StartBTN
        '
        Me.StartBTN.Location = New System.Drawing.Point(440, 185)
        Me.StartBTN.Size = New System.Drawing.Size(76, 24)
        Me.StartBTN.Name = "StartBTN"
        Me.StartBTN.TabIndex = 14
        Me.StartBTN.Text = "Start"
        Me.StartBTN.UseVisualStyleBackColor = True
        '
        'StopBTN
        '
        Me.StopBTN.Location = New System.Drawing.Point(524, 185)
        Me.StopBTN.Size = New System.Drawing.Size(76, 24)
        Me.StopBTN.Name = "StopBTN"
        Me.StopBTN.TabIndex = 15
        Me.StopBTN.Text = "Stop"
        Me.StopBTN.UseVisualStyleBackColor = True
        '
        'StatusLB
        '
        Me.StatusLB.Location = New System.Drawing.Point(8, 215)
        Me.StatusLB.Size = New System.Drawing.Size(592, 56)
        Me.StatusLB.Name = "StatusLB"
        Me.StatusLB.TabIndex = 16
        '
        'MsgLB
        '
        Me.MsgLB.HorizontalScrollbar = True
        Me.MsgLB.Location = New System.Drawing.Point(8, 277)
        Me.MsgLB.Size = New System.Drawing.Size(592, 160)
        Me.MsgLB.Name = "MsgLB"
        Me.MsgLB.TabIndex = 17
        '
        'FolderCH
        '
        Me.FolderCH.Text = "Folder"
        Me.FolderCH.Width = 400
        '
        'FilterCH
        '
        Me.FilterCH.Text = "Filter"
        Me.FilterCH.Width = 100
        '
        'SubdirCH
        '
        Me.SubdirCH.Text = "Subfolders"
        Me.SubdirCH.Width = 80
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'InitTimer
        '
        Me.InitTimer.Enabled = True
        Me.InitTimer.Interval = 2000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 445)
        Me.Controls.Add(Me.MsgLB)
        Me.Controls.Add(Me.StatusLB)
        Me.Controls.Add(Me.StopBTN)
        Me.Controls.Add(Me.StartBTN)
        Me.Controls.Add(Me.SecretBTN)
        Me.Controls.Add(Me.EtypeCBX)
        Me.Controls.Add(Me.RoptCBX)
        Me.Controls.Add(Me.EoptCBX)
        Me.Controls.Add(Me.CurrentCB)
        Me.Controls.Add(Me.ModeCBX)
        Me.Controls.Add(Me.FoldersLV)
        Me.Controls.Add(Me.RemoveBTN)
        Me.Controls.Add(Me.AddBTN)
        Me.Controls.Add(Me.SubdirCB)
        Me.Controls.Add(Me.FilterTBX)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.FolderTBX)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "It's Cryptic"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderTBX As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FilterTBX As System.Windows.Forms.TextBox
    Friend WithEvents SubdirCB As System.Windows.Forms.CheckBox
    Friend WithEvents AddBTN As System.Windows.Forms.Button
    Friend WithEvents RemoveBTN As System.Windows.Forms.Button
    Friend WithEvents FoldersLV As System.Windows.Forms.ListView
    Friend WithEvents ModeCBX As System.Windows.Forms.ComboBox
    Friend WithEvents CurrentCB As System.Windows.Forms.CheckBox
    Friend WithEvents EoptCBX As System.Windows.Forms.ComboBox
    Friend WithEvents RoptCBX As System.Windows.Forms.ComboBox
    Friend WithEvents EtypeCBX As System.Windows.Forms.ComboBox
    Friend WithEvents SecretBTN As System.Windows.Forms.Button
    Friend WithEvents StartBTN As System.Windows.Forms.Button
    Friend WithEvents StopBTN As System.Windows.Forms.Button
    Friend WithEvents StatusLB As System.Windows.Forms.ListBox
    Friend WithEvents MsgLB As System.Windows.Forms.ListBox
    Friend WithEvents FolderCH As System.Windows.Forms.ColumnHeader
    Friend WithEvents FilterCH As System.Windows.Forms.ColumnHeader
    Friend WithEvents SubdirCH As System.Windows.Forms.ColumnHeader
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents InitTimer As System.Windows.Forms.Timer

End Class
