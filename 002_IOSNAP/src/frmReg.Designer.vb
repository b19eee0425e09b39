<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReg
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReg))
        Me.pgComm = New System.Windows.Forms.TabPage()
        Me.dgvComm = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.pgInd = New System.Windows.Forms.TabPage()
        Me.dgvInd = New System.Windows.Forms.DataGridView()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.pgComm.SuspendLayout()
        CType(Me.dgvComm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.pgInd.SuspendLayout()
        CType(Me.dgvInd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pgComm
        '
        Me.pgComm.Controls.Add(Me.dgvComm)
        Me.pgComm.Location = New System.Drawing.Point(4, 23)
        Me.pgComm.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.pgComm.Name = "pgComm"
        Me.pgComm.Padding = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.pgComm.Size = New System.Drawing.Size(992, 461)
        Me.pgComm.TabIndex = 1
        Me.pgComm.Text = "Commodity Data"
        Me.pgComm.UseVisualStyleBackColor = True
        '
        'dgvComm
        '
        Me.dgvComm.AllowUserToAddRows = False
        Me.dgvComm.AllowUserToDeleteRows = False
        Me.dgvComm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvComm.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComm.Location = New System.Drawing.Point(0, 0)
        Me.dgvComm.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvComm.Name = "dgvComm"
        Me.dgvComm.RowHeadersWidth = 125
        Me.dgvComm.RowTemplate.Height = 28
        Me.dgvComm.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvComm.Size = New System.Drawing.Size(996, 658)
        Me.dgvComm.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.pgInd)
        Me.TabControl1.Controls.Add(Me.pgComm)
        Me.TabControl1.Location = New System.Drawing.Point(3, 28)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1000, 488)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 1
        '
        'pgInd
        '
        Me.pgInd.Controls.Add(Me.dgvInd)
        Me.pgInd.Location = New System.Drawing.Point(4, 23)
        Me.pgInd.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.pgInd.Name = "pgInd"
        Me.pgInd.Padding = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.pgInd.Size = New System.Drawing.Size(992, 461)
        Me.pgInd.TabIndex = 0
        Me.pgInd.Text = "Industry Data"
        Me.pgInd.UseVisualStyleBackColor = True
        '
        'dgvInd
        '
        Me.dgvInd.AllowDrop = True
        Me.dgvInd.AllowUserToAddRows = False
        Me.dgvInd.AllowUserToDeleteRows = False
        Me.dgvInd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvInd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.Format = "#,##0.0#"
        DataGridViewCellStyle2.NullValue = "####"
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInd.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvInd.Location = New System.Drawing.Point(0, 0)
        Me.dgvInd.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvInd.Name = "dgvInd"
        Me.dgvInd.RowHeadersWidth = 175
        Me.dgvInd.RowTemplate.Height = 28
        Me.dgvInd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvInd.Size = New System.Drawing.Size(988, 445)
        Me.dgvInd.TabIndex = 4
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(233, -2)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(112, 30)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "Regionalize"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1004, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'frmReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 550)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.Name = "frmReg"
        Me.Text = "Regionalization: User Input Table"
        Me.pgComm.ResumeLayout(False)
        CType(Me.dgvComm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.pgInd.ResumeLayout(False)
        CType(Me.dgvInd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pgComm As System.Windows.Forms.TabPage
    Friend WithEvents dgvComm As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents pgInd As System.Windows.Forms.TabPage
    Friend WithEvents dgvInd As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
End Class
