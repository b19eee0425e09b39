<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEditUse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEditUse))
        Me.ProceedButton = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.dgvnn = New System.Windows.Forms.DataGridView()
        Me.tbar = New System.Windows.Forms.TrackBar()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.headersListBox = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbar2 = New System.Windows.Forms.TrackBar()
        Me.summarydgvnn = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.label_sectoredited = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.dgvnn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.summarydgvnn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProceedButton
        '
        Me.ProceedButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProceedButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ProceedButton.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProceedButton.Location = New System.Drawing.Point(466, 725)
        Me.ProceedButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProceedButton.Name = "ProceedButton"
        Me.ProceedButton.Size = New System.Drawing.Size(140, 50)
        Me.ProceedButton.TabIndex = 0
        Me.ProceedButton.Text = "Balance and Proceed"
        Me.ToolTip1.SetToolTip(Me.ProceedButton, "Press to start processing entered Use table changes")
        Me.ProceedButton.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(904, 725)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(140, 50)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Quit this form without commiting to any changes")
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'dgvnn
        '
        Me.dgvnn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvnn.AllowUserToAddRows = False
        Me.dgvnn.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvnn.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvnn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvnn.Location = New System.Drawing.Point(440, 169)
        Me.dgvnn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvnn.Name = "dgvnn"
        Me.dgvnn.RowTemplate.Height = 28
        Me.dgvnn.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvnn.Size = New System.Drawing.Size(688, 533)
        Me.dgvnn.TabIndex = 2
        '
        'tbar
        '
        Me.tbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbar.Location = New System.Drawing.Point(12, 137)
        Me.tbar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbar.Name = "tbar"
        Me.tbar.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbar.RightToLeftLayout = True
        Me.tbar.Size = New System.Drawing.Size(90, 638)
        Me.tbar.TabIndex = 3
        Me.tbar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTip1.SetToolTip(Me.tbar, "Slide selected Industry sector ")
        '
        'UndoButton
        '
        Me.UndoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UndoButton.Location = New System.Drawing.Point(758, 725)
        Me.UndoButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(140, 50)
        Me.UndoButton.TabIndex = 4
        Me.UndoButton.Tag = ""
        Me.UndoButton.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.UndoButton, "Reset the Use editing form")
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'headersListBox
        '
        Me.headersListBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.headersListBox.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.headersListBox.FormattingEnabled = True
        Me.headersListBox.ItemHeight = 25
        Me.headersListBox.Location = New System.Drawing.Point(53, 137)
        Me.headersListBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.headersListBox.Name = "headersListBox"
        Me.headersListBox.Size = New System.Drawing.Size(370, 579)
        Me.headersListBox.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(114, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(236, 39)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "List of Industries"
        '
        'tbar2
        '
        Me.tbar2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbar2.Location = New System.Drawing.Point(589, 127)
        Me.tbar2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbar2.Name = "tbar2"
        Me.tbar2.Size = New System.Drawing.Size(539, 90)
        Me.tbar2.TabIndex = 17
        Me.tbar2.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTip1.SetToolTip(Me.tbar2, "Slide to change Industry sector")
        '
        'summarydgvnn
        '
        Me.summarydgvnn.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.summarydgvnn.AllowUserToDeleteRows = False
        Me.summarydgvnn.AllowUserToAddRows = False
        Me.summarydgvnn.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.summarydgvnn.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
        Me.summarydgvnn.BackgroundColor = System.Drawing.SystemColors.Control
        Me.summarydgvnn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.summarydgvnn.CausesValidation = False
        Me.summarydgvnn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.summarydgvnn.Location = New System.Drawing.Point(579, 6)
        Me.summarydgvnn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.summarydgvnn.MultiSelect = False
        Me.summarydgvnn.Name = "summarydgvnn"
        Me.summarydgvnn.ReadOnly = True
        Me.summarydgvnn.RowTemplate.Height = 28
        Me.summarydgvnn.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.summarydgvnn.Size = New System.Drawing.Size(310, 99)
        Me.summarydgvnn.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.summarydgvnn, "Summary table")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Location = New System.Drawing.Point(43, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 78)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Use"
        '
        'label_sectoredited
        '
        Me.label_sectoredited.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label_sectoredited.AutoSize = True
        Me.label_sectoredited.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_sectoredited.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.label_sectoredited.Location = New System.Drawing.Point(436, 97)
        Me.label_sectoredited.Name = "label_sectoredited"
        Me.label_sectoredited.Size = New System.Drawing.Size(99, 37)
        Me.label_sectoredited.TabIndex = 36
        Me.label_sectoredited.Text = "Label4"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(612, 725)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 50)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "Balance"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FormEditUse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1140, 835)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.dgvnn)
        Me.Controls.Add(Me.label_sectoredited)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.summarydgvnn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.headersListBox)
        Me.Controls.Add(Me.UndoButton)
        Me.Controls.Add(Me.tbar)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.ProceedButton)
        Me.Controls.Add(Me.tbar2)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1148, 820)
        Me.Name = "FormEditUse"
        Me.Text = "The USE table editing form"
        CType(Me.dgvnn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.summarydgvnn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProceedButton As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents dgvnn As System.Windows.Forms.DataGridView
    Friend WithEvents tbar As System.Windows.Forms.TrackBar
    Friend WithEvents UndoButton As System.Windows.Forms.Button
    Friend WithEvents headersListBox As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbar2 As System.Windows.Forms.TrackBar
    Friend WithEvents summarydgvnn As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents label_sectoredited As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
