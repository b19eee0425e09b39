<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEditState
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEditState))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.headersListBox = New System.Windows.Forms.ListBox()
        Me.label_ElementEdited = New System.Windows.Forms.Label()
        Me.tbar = New System.Windows.Forms.TrackBar()
        Me.tbar2 = New System.Windows.Forms.TrackBar()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dgvnn = New System.Windows.Forms.DataGridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvnn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Location = New System.Drawing.Point(30, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 39)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "State"
        '
        'headersListBox
        '
        Me.headersListBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.headersListBox.FormattingEnabled = True
        Me.headersListBox.ItemHeight = 14
        Me.headersListBox.Location = New System.Drawing.Point(40, 84)
        Me.headersListBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.headersListBox.Name = "headersListBox"
        Me.headersListBox.Size = New System.Drawing.Size(351, 704)
        Me.headersListBox.TabIndex = 37
        '
        'label_ElementEdited
        '
        Me.label_ElementEdited.AutoSize = True
        Me.label_ElementEdited.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_ElementEdited.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.label_ElementEdited.Location = New System.Drawing.Point(613, 46)
        Me.label_ElementEdited.Name = "label_ElementEdited"
        Me.label_ElementEdited.Size = New System.Drawing.Size(48, 18)
        Me.label_ElementEdited.TabIndex = 38
        Me.label_ElementEdited.Text = "Label4"
        '
        'tbar
        '
        Me.tbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbar.Location = New System.Drawing.Point(12, 84)
        Me.tbar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbar.Name = "tbar"
        Me.tbar.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbar.RightToLeftLayout = True
        Me.tbar.Size = New System.Drawing.Size(45, 709)
        Me.tbar.TabIndex = 39
        Me.tbar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tbar2
        '
        Me.tbar2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbar2.LargeChange = 1
        Me.tbar2.Location = New System.Drawing.Point(397, 99)
        Me.tbar2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbar2.Name = "tbar2"
        Me.tbar2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbar2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbar2.RightToLeftLayout = True
        Me.tbar2.Size = New System.Drawing.Size(45, 621)
        Me.tbar2.TabIndex = 40
        Me.tbar2.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'UndoButton
        '
        Me.UndoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UndoButton.Location = New System.Drawing.Point(617, 743)
        Me.UndoButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(140, 50)
        Me.UndoButton.TabIndex = 43
        Me.UndoButton.Text = "Reset"
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(850, 743)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 50)
        Me.Button1.TabIndex = 42
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dgvnn
        '
        Me.dgvnn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvnn.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvnn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvnn.Location = New System.Drawing.Point(448, 99)
        Me.dgvnn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvnn.Name = "dgvnn"
        Me.dgvnn.RowTemplate.Height = 28
        Me.dgvnn.Size = New System.Drawing.Size(730, 621)
        Me.dgvnn.TabIndex = 44
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(1026, 743)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(136, 50)
        Me.Button2.TabIndex = 45
        Me.Button2.Text = "Balance and Proceed"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(448, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(686, 15)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Please edit highlighted rows. Gross Product must equal the sum of Employee Compens" &
    "ation, Gross Operating Surplus, and Taxes."
        '
        'FormEditState
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1184, 822)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.dgvnn)
        Me.Controls.Add(Me.UndoButton)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.label_ElementEdited)
        Me.Controls.Add(Me.headersListBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbar)
        Me.Controls.Add(Me.tbar2)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1192, 860)
        Me.Name = "FormEditState"
        Me.Text = "State data editing form"
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvnn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label4 As Label
    Friend WithEvents headersListBox As ListBox
    Friend WithEvents label_ElementEdited As Label
    Friend WithEvents tbar As TrackBar
    Friend WithEvents tbar2 As TrackBar
    Friend WithEvents UndoButton As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents dgvnn As DataGridView
    Friend WithEvents Button2 As Button
    Friend WithEvents Label2 As Label
End Class
