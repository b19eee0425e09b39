<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegMethod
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
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.RegionGroupBox = New System.Windows.Forms.GroupBox()
        Me.tboxRegionName = New System.Windows.Forms.TextBox()
        Me.rbUserDefMain = New System.Windows.Forms.RadioButton()
        Me.rbSelRegMain = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.buttonSelectRegion = New System.Windows.Forms.Button()
        Me.comboBoxStateSelection = New System.Windows.Forms.ComboBox()
        Me.rbSelRegion = New System.Windows.Forms.RadioButton()
        Me.rbStateSelection = New System.Windows.Forms.RadioButton()
        Me.RegionComboBox = New System.Windows.Forms.ComboBox()
        Me.rbUserDefined = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.RegionGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(514, 505)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(112, 39)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(351, 505)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(112, 39)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'RegionGroupBox
        '
        Me.RegionGroupBox.Controls.Add(Me.tboxRegionName)
        Me.RegionGroupBox.Controls.Add(Me.rbUserDefMain)
        Me.RegionGroupBox.Controls.Add(Me.rbSelRegMain)
        Me.RegionGroupBox.Controls.Add(Me.Label1)
        Me.RegionGroupBox.Controls.Add(Me.GroupBox2)
        Me.RegionGroupBox.Controls.Add(Me.RegionComboBox)
        Me.RegionGroupBox.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegionGroupBox.Location = New System.Drawing.Point(28, 29)
        Me.RegionGroupBox.Name = "RegionGroupBox"
        Me.RegionGroupBox.Size = New System.Drawing.Size(598, 438)
        Me.RegionGroupBox.TabIndex = 15
        Me.RegionGroupBox.TabStop = False
        Me.RegionGroupBox.Text = "Region selection"
        '
        'tboxRegionName
        '
        Me.tboxRegionName.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tboxRegionName.Location = New System.Drawing.Point(150, 409)
        Me.tboxRegionName.Name = "tboxRegionName"
        Me.tboxRegionName.Size = New System.Drawing.Size(432, 43)
        Me.tboxRegionName.TabIndex = 17
        Me.tboxRegionName.Visible = False
        '
        'rbUserDefMain
        '
        Me.rbUserDefMain.AutoSize = True
        Me.rbUserDefMain.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUserDefMain.Location = New System.Drawing.Point(28, 132)
        Me.rbUserDefMain.Name = "rbUserDefMain"
        Me.rbUserDefMain.Size = New System.Drawing.Size(208, 41)
        Me.rbUserDefMain.TabIndex = 16
        Me.rbUserDefMain.Text = "User defined"
        Me.rbUserDefMain.UseVisualStyleBackColor = True
        '
        'rbSelRegMain
        '
        Me.rbSelRegMain.AutoSize = True
        Me.rbSelRegMain.Checked = True
        Me.rbSelRegMain.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSelRegMain.Location = New System.Drawing.Point(28, 32)
        Me.rbSelRegMain.Name = "rbSelRegMain"
        Me.rbSelRegMain.Size = New System.Drawing.Size(208, 41)
        Me.rbSelRegMain.TabIndex = 15
        Me.rbSelRegMain.TabStop = True
        Me.rbSelRegMain.Text = "Select region"
        Me.rbSelRegMain.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 409)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 37)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Region name"
        Me.Label1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.buttonSelectRegion)
        Me.GroupBox2.Controls.Add(Me.comboBoxStateSelection)
        Me.GroupBox2.Controls.Add(Me.rbSelRegion)
        Me.GroupBox2.Controls.Add(Me.rbStateSelection)
        Me.GroupBox2.Location = New System.Drawing.Point(41, 165)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(541, 221)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Region Template"
        '
        'buttonSelectRegion
        '
        Me.buttonSelectRegion.Font = New System.Drawing.Font("Calibri", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonSelectRegion.Location = New System.Drawing.Point(208, 132)
        Me.buttonSelectRegion.Name = "buttonSelectRegion"
        Me.buttonSelectRegion.Size = New System.Drawing.Size(167, 35)
        Me.buttonSelectRegion.TabIndex = 5
        Me.buttonSelectRegion.Text = "Select Region"
        Me.buttonSelectRegion.UseVisualStyleBackColor = True
        '
        'comboBoxStateSelection
        '
        Me.comboBoxStateSelection.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboBoxStateSelection.FormattingEnabled = True
        Me.comboBoxStateSelection.Location = New System.Drawing.Point(192, 73)
        Me.comboBoxStateSelection.Name = "comboBoxStateSelection"
        Me.comboBoxStateSelection.Size = New System.Drawing.Size(305, 44)
        Me.comboBoxStateSelection.TabIndex = 4
        '
        'rbSelRegion
        '
        Me.rbSelRegion.AutoSize = True
        Me.rbSelRegion.Location = New System.Drawing.Point(21, 136)
        Me.rbSelRegion.Name = "rbSelRegion"
        Me.rbSelRegion.Size = New System.Drawing.Size(217, 41)
        Me.rbSelRegion.TabIndex = 2
        Me.rbSelRegion.Text = "Region based"
        Me.rbSelRegion.UseVisualStyleBackColor = True
        '
        'rbStateSelection
        '
        Me.rbStateSelection.AutoSize = True
        Me.rbStateSelection.Checked = True
        Me.rbStateSelection.Location = New System.Drawing.Point(21, 73)
        Me.rbStateSelection.Name = "rbStateSelection"
        Me.rbStateSelection.Size = New System.Drawing.Size(195, 41)
        Me.rbStateSelection.TabIndex = 1
        Me.rbStateSelection.TabStop = True
        Me.rbStateSelection.Text = "State based"
        Me.rbStateSelection.UseVisualStyleBackColor = True
        '
        'RegionComboBox
        '
        Me.RegionComboBox.Font = New System.Drawing.Font("Calibri", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegionComboBox.FormattingEnabled = True
        Me.RegionComboBox.Location = New System.Drawing.Point(78, 74)
        Me.RegionComboBox.Name = "RegionComboBox"
        Me.RegionComboBox.Size = New System.Drawing.Size(460, 44)
        Me.RegionComboBox.TabIndex = 14
        '
        'rbUserDefined
        '
        Me.rbUserDefined.AutoSize = True
        Me.rbUserDefined.Enabled = False
        Me.rbUserDefined.Location = New System.Drawing.Point(360, 514)
        Me.rbUserDefined.Name = "rbUserDefined"
        Me.rbUserDefined.Size = New System.Drawing.Size(169, 33)
        Me.rbUserDefined.TabIndex = 0
        Me.rbUserDefined.Text = "User defined"
        Me.rbUserDefined.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.Tag = ""
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(28, 514)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(312, 33)
        Me.CheckBox1.TabIndex = 16
        Me.CheckBox1.Text = "Allow Cross-hauling Editing"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "Advanced users can control cross-hauling estimates for each commodity.")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'frmRegMethod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 591)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.RegionGroupBox)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.rbUserDefined)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.Name = "frmRegMethod"
        Me.Text = "Regionalization: Method Selection"
        Me.RegionGroupBox.ResumeLayout(False)
        Me.RegionGroupBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents RegionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RegionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents buttonSelectRegion As System.Windows.Forms.Button
    Friend WithEvents comboBoxStateSelection As System.Windows.Forms.ComboBox
    Friend WithEvents rbSelRegion As System.Windows.Forms.RadioButton
    Friend WithEvents rbStateSelection As System.Windows.Forms.RadioButton
    Friend WithEvents rbUserDefined As System.Windows.Forms.RadioButton
    Friend WithEvents rbUserDefMain As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelRegMain As System.Windows.Forms.RadioButton
    Friend WithEvents tboxRegionName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
