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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Alert = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreGUIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitNetCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StartMonitorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopMonitorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintCurrentLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveCurrentLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UserControl12 = New NetCheckBeta.UserControl1()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.DataGridView1.Location = New System.Drawing.Point(116, 74)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 4
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(491, 170)
        Me.DataGridView1.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Date"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 97
        '
        'Column2
        '
        Me.Column2.HeaderText = "Time"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 97
        '
        'Column3
        '
        Me.Column3.HeaderText = "SNR Down"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 98
        '
        'Column4
        '
        Me.Column4.HeaderText = "SNR Up"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 98
        '
        'Column5
        '
        Me.Column5.HeaderText = "Connection Status"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 98
        '
        'Alert
        '
        Me.Alert.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Warning
        Me.Alert.BalloonTipText = "Connection Inactive"
        Me.Alert.BalloonTipTitle = "NetCheck"
        Me.Alert.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Alert.Icon = CType(resources.GetObject("Alert.Icon"), System.Drawing.Icon)
        Me.Alert.Text = "NetCheck"
        Me.Alert.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreGUIToolStripMenuItem, Me.ExitNetCheckToolStripMenuItem, Me.ToolStripSeparator1, Me.StartMonitorToolStripMenuItem, Me.StopMonitorToolStripMenuItem, Me.ToolStripSeparator2, Me.PrintCurrentLogToolStripMenuItem, Me.SaveCurrentLogToolStripMenuItem, Me.ToolStripSeparator3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(161, 154)
        Me.ContextMenuStrip1.Text = "NetCheck"
        '
        'RestoreGUIToolStripMenuItem
        '
        Me.RestoreGUIToolStripMenuItem.Image = My.Resources.Resources.Refresh
        Me.RestoreGUIToolStripMenuItem.Name = "RestoreGUIToolStripMenuItem"
        Me.RestoreGUIToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.RestoreGUIToolStripMenuItem.Text = "Restore GUI"
        '
        'ExitNetCheckToolStripMenuItem
        '
        Me.ExitNetCheckToolStripMenuItem.Image = My.Resources.Resources.busy
        Me.ExitNetCheckToolStripMenuItem.Name = "ExitNetCheckToolStripMenuItem"
        Me.ExitNetCheckToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ExitNetCheckToolStripMenuItem.Text = "Exit NetCheck"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'StartMonitorToolStripMenuItem
        '
        Me.StartMonitorToolStripMenuItem.Image = My.Resources.Resources.full_time
        Me.StartMonitorToolStripMenuItem.Name = "StartMonitorToolStripMenuItem"
        Me.StartMonitorToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.StartMonitorToolStripMenuItem.Text = "Start Monitor"
        '
        'StopMonitorToolStripMenuItem
        '
        Me.StopMonitorToolStripMenuItem.Image = My.Resources.Resources.target
        Me.StopMonitorToolStripMenuItem.Name = "StopMonitorToolStripMenuItem"
        Me.StopMonitorToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.StopMonitorToolStripMenuItem.Text = "Stop Monitor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
        '
        'PrintCurrentLogToolStripMenuItem
        '
        Me.PrintCurrentLogToolStripMenuItem.Image = My.Resources.Resources.print
        Me.PrintCurrentLogToolStripMenuItem.Name = "PrintCurrentLogToolStripMenuItem"
        Me.PrintCurrentLogToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.PrintCurrentLogToolStripMenuItem.Text = "Print current log"
        '
        'SaveCurrentLogToolStripMenuItem
        '
        Me.SaveCurrentLogToolStripMenuItem.Image = My.Resources.Resources.hdd
        Me.SaveCurrentLogToolStripMenuItem.Name = "SaveCurrentLogToolStripMenuItem"
        Me.SaveCurrentLogToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SaveCurrentLogToolStripMenuItem.Text = "Save current log"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(157, 6)
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(650, 354)
        Me.ElementHost1.TabIndex = 0
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UserControl12
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(650, 354)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.DataGridView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NetCheck 1.1.6.0 by MIVEVIO Labs 2012"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend UserControl12 As NetCheckBeta.UserControl1
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Alert As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreGUIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitNetCheckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartMonitorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopMonitorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintCurrentLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCurrentLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

End Class
