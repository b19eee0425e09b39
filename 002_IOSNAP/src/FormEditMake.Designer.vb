<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEditMake
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEditMake))
        Me.summarydgvnn = New System.Windows.Forms.DataGridView()
        Me.tbar2 = New System.Windows.Forms.TrackBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.headersListBox = New System.Windows.Forms.ListBox()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.tbar = New System.Windows.Forms.TrackBar()
        Me.dgvnn = New System.Windows.Forms.DataGridView()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ProceedButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.label_industryedited = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.summarydgvnn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvnn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'summarydgvnn
        '
        Me.summarydgvnn.AllowUserToAddRows = False
        Me.summarydgvnn.AllowUserToDeleteRows = False
        Me.summarydgvnn.AllowUserToResizeColumns = False
        Me.summarydgvnn.AllowUserToResizeRows = False
        Me.summarydgvnn.BackgroundColor = System.Drawing.SystemColors.Control
        Me.summarydgvnn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.summarydgvnn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.summarydgvnn.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.summarydgvnn.Location = New System.Drawing.Point(579, 13)
        Me.summarydgvnn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.summarydgvnn.Name = "summarydgvnn"
        Me.summarydgvnn.ReadOnly = True
        Me.summarydgvnn.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.summarydgvnn.RowTemplate.Height = 28
        Me.summarydgvnn.Size = New System.Drawing.Size(310, 99)
        Me.summarydgvnn.TabIndex = 18
        '
        'tbar2
        '
        Me.tbar2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbar2.Location = New System.Drawing.Point(435, 189)
        Me.tbar2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbar2.Name = "tbar2"
        Me.tbar2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbar2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbar2.RightToLeftLayout = True
        Me.tbar2.Size = New System.Drawing.Size(45, 521)
        Me.tbar2.TabIndex = 32
        Me.tbar2.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.0!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
            Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(152, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 19)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "List of Industries"
        '
        'headersListBox
        '
        Me.headersListBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.headersListBox.FormattingEnabled = True
        Me.headersListBox.ItemHeight = 14
        Me.headersListBox.Location = New System.Drawing.Point(60, 111)
        Me.headersListBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.headersListBox.Name = "headersListBox"
        Me.headersListBox.Size = New System.Drawing.Size(369, 662)
        Me.headersListBox.TabIndex = 24
        '
        'UndoButton
        '
        Me.UndoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UndoButton.Location = New System.Drawing.Point(775, 726)
        Me.UndoButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(140, 50)
        Me.UndoButton.TabIndex = 23
        Me.UndoButton.Text = "Reset"
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'tbar
        '
        Me.tbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbar.Location = New System.Drawing.Point(19, 111)
        Me.tbar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbar.Name = "tbar"
        Me.tbar.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbar.RightToLeftLayout = True
        Me.tbar.Size = New System.Drawing.Size(45, 665)
        Me.tbar.TabIndex = 22
        Me.tbar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'dgvnn
        '
        Me.dgvnn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvnn.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvnn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvnn.Location = New System.Drawing.Point(469, 189)
        Me.dgvnn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvnn.Name = "dgvnn"
        Me.dgvnn.RowTemplate.Height = 28
        Me.dgvnn.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvnn.Size = New System.Drawing.Size(700, 521)
        Me.dgvnn.TabIndex = 21
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(921, 726)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(140, 50)
        Me.Cancel_Button.TabIndex = 20
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'ProceedButton
        '
        Me.ProceedButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProceedButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProceedButton.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProceedButton.Location = New System.Drawing.Point(483, 726)
        Me.ProceedButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProceedButton.Name = "ProceedButton"
        Me.ProceedButton.Size = New System.Drawing.Size(140, 50)
        Me.ProceedButton.TabIndex = 19
        Me.ProceedButton.Text = "Balance and Proceed"
        Me.ProceedButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Location = New System.Drawing.Point(82, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 39)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Make"
        '
        'label_industryedited
        '
        Me.label_industryedited.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.label_industryedited.AutoSize = True
        Me.label_industryedited.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_industryedited.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.label_industryedited.Location = New System.Drawing.Point(466, 156)
        Me.label_industryedited.Name = "label_industryedited"
        Me.label_industryedited.Size = New System.Drawing.Size(39, 14)
        Me.label_industryedited.TabIndex = 35
        Me.label_industryedited.Text = "Label4"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(629, 726)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 50)
        Me.Button1.TabIndex = 36
        Me.Button1.Text = "Balance"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FormEditMake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1192, 807)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.dgvnn)
        Me.Controls.Add(Me.label_industryedited)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.summarydgvnn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.headersListBox)
        Me.Controls.Add(Me.UndoButton)
        Me.Controls.Add(Me.tbar)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.ProceedButton)
        Me.Controls.Add(Me.tbar2)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1200, 845)
        Me.Name = "FormEditMake"
        Me.Text = "Make Table Editing Form"
        CType(Me.summarydgvnn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvnn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents summarydgvnn As DataGridView
    Friend WithEvents tbar2 As TrackBar
    Friend WithEvents Label2 As Label
    Friend WithEvents headersListBox As ListBox
    Friend WithEvents UndoButton As Button
    Friend WithEvents tbar As TrackBar
    Friend WithEvents dgvnn As DataGridView
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents ProceedButton As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents label_industryedited As Label
    Friend WithEvents Button1 As Button
End Class
