<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Prog_ListComputer = New System.Windows.Forms.ProgressBar
        Me.PNLRemoteInfo = New System.Windows.Forms.Panel
        Me.LstVRI = New System.Windows.Forms.ListView
        Me.clh0 = New System.Windows.Forms.ColumnHeader
        Me.clh1 = New System.Windows.Forms.ColumnHeader
        Me.clh2 = New System.Windows.Forms.ColumnHeader
        Me.clh3 = New System.Windows.Forms.ColumnHeader
        Me.clh4 = New System.Windows.Forms.ColumnHeader
        Me.clh5 = New System.Windows.Forms.ColumnHeader
        Me.clh6 = New System.Windows.Forms.ColumnHeader
        Me.clh7 = New System.Windows.Forms.ColumnHeader
        Me.clh8 = New System.Windows.Forms.ColumnHeader
        Me.clh9 = New System.Windows.Forms.ColumnHeader
        Me.FD_sysinfo = New System.Windows.Forms.SaveFileDialog
        Me.txtrcomnames = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ComputerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SystemInformationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PNLRemoteInfo.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Prog_ListComputer
        '
        Me.Prog_ListComputer.Location = New System.Drawing.Point(196, 176)
        Me.Prog_ListComputer.Name = "Prog_ListComputer"
        Me.Prog_ListComputer.Size = New System.Drawing.Size(349, 23)
        Me.Prog_ListComputer.TabIndex = 11
        Me.Prog_ListComputer.Visible = False
        '
        'PNLRemoteInfo
        '
        Me.PNLRemoteInfo.Controls.Add(Me.Prog_ListComputer)
        Me.PNLRemoteInfo.Controls.Add(Me.LstVRI)
        Me.PNLRemoteInfo.Location = New System.Drawing.Point(0, 64)
        Me.PNLRemoteInfo.Name = "PNLRemoteInfo"
        Me.PNLRemoteInfo.Size = New System.Drawing.Size(737, 441)
        Me.PNLRemoteInfo.TabIndex = 13
        '
        'LstVRI
        '
        Me.LstVRI.CheckBoxes = True
        Me.LstVRI.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clh0, Me.clh1, Me.clh2, Me.clh3, Me.clh4, Me.clh5, Me.clh6, Me.clh7, Me.clh8, Me.clh9})
        Me.LstVRI.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstVRI.GridLines = True
        Me.LstVRI.Location = New System.Drawing.Point(3, 3)
        Me.LstVRI.Name = "LstVRI"
        Me.LstVRI.Size = New System.Drawing.Size(734, 429)
        Me.LstVRI.TabIndex = 1
        Me.LstVRI.UseCompatibleStateImageBehavior = False
        '
        'clh0
        '
        Me.clh0.Text = "Computer Name"
        '
        'clh1
        '
        Me.clh1.Text = "OS"
        '
        'clh2
        '
        Me.clh2.Text = "Service Pack"
        '
        'clh3
        '
        Me.clh3.Text = "CPU"
        '
        'clh4
        '
        Me.clh4.Text = "RAM"
        '
        'clh5
        '
        Me.clh5.Text = "Local Disks"
        '
        'clh6
        '
        Me.clh6.Text = "Network"
        '
        'clh7
        '
        Me.clh7.Text = "Display"
        '
        'clh8
        '
        Me.clh8.Text = "Sound"
        '
        'clh9
        '
        Me.clh9.Text = "Printers"
        '
        'FD_sysinfo
        '
        Me.FD_sysinfo.FileName = "Inventory.xls"
        Me.FD_sysinfo.Filter = "Excel Files|*.xls"
        '
        'txtrcomnames
        '
        Me.txtrcomnames.Location = New System.Drawing.Point(60, 38)
        Me.txtrcomnames.Name = "txtrcomnames"
        Me.txtrcomnames.Size = New System.Drawing.Size(595, 20)
        Me.txtrcomnames.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Computers"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(662, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "&Remote Info"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComputerToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(739, 24)
        Me.MenuStrip1.TabIndex = 17
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ComputerToolStripMenuItem1
        '
        Me.ComputerToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SystemInformationToolStripMenuItem1})
        Me.ComputerToolStripMenuItem1.Name = "ComputerToolStripMenuItem1"
        Me.ComputerToolStripMenuItem1.Size = New System.Drawing.Size(153, 20)
        Me.ComputerToolStripMenuItem1.Text = "Remote System Information"
        '
        'SystemInformationToolStripMenuItem1
        '
        Me.SystemInformationToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToExcelToolStripMenuItem})
        Me.SystemInformationToolStripMenuItem1.Name = "SystemInformationToolStripMenuItem1"
        Me.SystemInformationToolStripMenuItem1.Size = New System.Drawing.Size(179, 22)
        Me.SystemInformationToolStripMenuItem1.Text = "System Information"
        '
        'ExportToExcelToolStripMenuItem
        '
        Me.ExportToExcelToolStripMenuItem.Enabled = False
        Me.ExportToExcelToolStripMenuItem.Name = "ExportToExcelToolStripMenuItem"
        Me.ExportToExcelToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ExportToExcelToolStripMenuItem.Text = "Export to Excel"
        Me.ExportToExcelToolStripMenuItem.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 499)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtrcomnames)
        Me.Controls.Add(Me.PNLRemoteInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remote System Information"
        Me.PNLRemoteInfo.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Prog_ListComputer As System.Windows.Forms.ProgressBar
    Friend WithEvents PNLRemoteInfo As System.Windows.Forms.Panel
    Friend WithEvents LstVRI As System.Windows.Forms.ListView
    Friend WithEvents clh0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clh9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents FD_sysinfo As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtrcomnames As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ComputerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemInformationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
