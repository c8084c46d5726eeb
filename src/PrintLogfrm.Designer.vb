<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintLogfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintLogfrm))
        Me.LogFileGrid = New System.Windows.Forms.DataGridView()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.PrintForm1 = New NetCheckBeta.PrintForm()
        Me.FindLogs = New System.ComponentModel.BackgroundWorker()
        Me.column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.LogFileGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogFileGrid
        '
        Me.LogFileGrid.AllowUserToAddRows = False
        Me.LogFileGrid.AllowUserToDeleteRows = False
        Me.LogFileGrid.BackgroundColor = System.Drawing.Color.White
        Me.LogFileGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.LogFileGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[None]
        Me.LogFileGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LogFileGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.column1, Me.Column2, Me.Column3})
        Me.LogFileGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.LogFileGrid.Location = New System.Drawing.Point(0, 0)
        Me.LogFileGrid.Name = "LogFileGrid"
        Me.LogFileGrid.ReadOnly = True
        Me.LogFileGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.LogFileGrid.RowHeadersVisible = False
        Me.LogFileGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LogFileGrid.Size = New System.Drawing.Size(447, 150)
        Me.LogFileGrid.TabIndex = 0
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ElementHost1.Location = New System.Drawing.Point(0, 150)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(447, 88)
        Me.ElementHost1.TabIndex = 1
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.PrintForm1
        '
        'FindLogs
        '
        Me.FindLogs.WorkerReportsProgress = True
        Me.FindLogs.WorkerSupportsCancellation = True
        '
        'column1
        '
        Me.column1.HeaderText = "File name"
        Me.column1.Name = "column1"
        Me.column1.ReadOnly = True
        Me.column1.Width = 350
        '
        'Column2
        '
        Me.Column2.HeaderText = "Date"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Path"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Visible = False
        '
        'PrintLogfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(447, 238)
        Me.ControlBox = False
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.LogFileGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrintLogfrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choose Log File to print"
        CType(Me.LogFileGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LogFileGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend PrintForm1 As NetCheckBeta.PrintForm
    Friend WithEvents FindLogs As System.ComponentModel.BackgroundWorker
    Friend WithEvents column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
