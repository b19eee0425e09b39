<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserDefinedRegionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserDefinedRegionForm))
        Me.CancelButtonUDR = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.tboxRegionName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbTaxes = New System.Windows.Forms.CheckBox()
        Me.cbGOS = New System.Windows.Forms.CheckBox()
        Me.cbTVA = New System.Windows.Forms.CheckBox()
        Me.cbEC = New System.Windows.Forms.CheckBox()
        Me.cbEmployment = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.buttonSelectRegion = New System.Windows.Forms.Button()
        Me.comboBoxStateSelection = New System.Windows.Forms.ComboBox()
        Me.rbSelRegion = New System.Windows.Forms.RadioButton()
        Me.rbStateSelection = New System.Windows.Forms.RadioButton()
        Me.rbUserDefined = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelButtonUDR
        '
        Me.CancelButtonUDR.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonUDR.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButtonUDR.Location = New System.Drawing.Point(411, 217)
        Me.CancelButtonUDR.Margin = New System.Windows.Forms.Padding(2)
        Me.CancelButtonUDR.Name = "CancelButtonUDR"
        Me.CancelButtonUDR.Size = New System.Drawing.Size(80, 28)
        Me.CancelButtonUDR.TabIndex = 0
        Me.CancelButtonUDR.Text = "Cancel"
        Me.CancelButtonUDR.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.Location = New System.Drawing.Point(505, 217)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(80, 28)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'tboxRegionName
        '
        Me.tboxRegionName.Location = New System.Drawing.Point(344, 182)
        Me.tboxRegionName.Margin = New System.Windows.Forms.Padding(2)
        Me.tboxRegionName.Name = "tboxRegionName"
        Me.tboxRegionName.Size = New System.Drawing.Size(242, 20)
        Me.tboxRegionName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(248, 181)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Region name"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbTaxes)
        Me.GroupBox1.Controls.Add(Me.cbGOS)
        Me.GroupBox1.Controls.Add(Me.cbTVA)
        Me.GroupBox1.Controls.Add(Me.cbEC)
        Me.GroupBox1.Controls.Add(Me.cbEmployment)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(17, 27)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(227, 179)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parameters"
        '
        'cbTaxes
        '
        Me.cbTaxes.AutoSize = True
        Me.cbTaxes.Checked = True
        Me.cbTaxes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTaxes.Location = New System.Drawing.Point(18, 105)
        Me.cbTaxes.Margin = New System.Windows.Forms.Padding(2)
        Me.cbTaxes.Name = "cbTaxes"
        Me.cbTaxes.Size = New System.Drawing.Size(65, 21)
        Me.cbTaxes.TabIndex = 4
        Me.cbTaxes.Text = "Taxes"
        Me.cbTaxes.UseVisualStyleBackColor = True
        '
        'cbGOS
        '
        Me.cbGOS.AutoSize = True
        Me.cbGOS.Checked = True
        Me.cbGOS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbGOS.Location = New System.Drawing.Point(18, 79)
        Me.cbGOS.Margin = New System.Windows.Forms.Padding(2)
        Me.cbGOS.Name = "cbGOS"
        Me.cbGOS.Size = New System.Drawing.Size(58, 21)
        Me.cbGOS.TabIndex = 3
        Me.cbGOS.Text = "GOS"
        Me.cbGOS.UseVisualStyleBackColor = True
        '
        'cbTVA
        '
        Me.cbTVA.AutoSize = True
        Me.cbTVA.Checked = True
        Me.cbTVA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTVA.Location = New System.Drawing.Point(18, 133)
        Me.cbTVA.Margin = New System.Windows.Forms.Padding(2)
        Me.cbTVA.Name = "cbTVA"
        Me.cbTVA.Size = New System.Drawing.Size(144, 21)
        Me.cbTVA.TabIndex = 2
        Me.cbTVA.Text = "Total Value Added"
        Me.cbTVA.UseVisualStyleBackColor = True
        '
        'cbEC
        '
        Me.cbEC.AutoSize = True
        Me.cbEC.Checked = True
        Me.cbEC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbEC.Location = New System.Drawing.Point(18, 53)
        Me.cbEC.Margin = New System.Windows.Forms.Padding(2)
        Me.cbEC.Name = "cbEC"
        Me.cbEC.Size = New System.Drawing.Size(183, 21)
        Me.cbEC.TabIndex = 1
        Me.cbEC.Text = "Employee Compensation"
        Me.cbEC.UseVisualStyleBackColor = True
        '
        'cbEmployment
        '
        Me.cbEmployment.AutoSize = True
        Me.cbEmployment.Checked = True
        Me.cbEmployment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbEmployment.Location = New System.Drawing.Point(18, 25)
        Me.cbEmployment.Margin = New System.Windows.Forms.Padding(2)
        Me.cbEmployment.Name = "cbEmployment"
        Me.cbEmployment.Size = New System.Drawing.Size(104, 21)
        Me.cbEmployment.TabIndex = 0
        Me.cbEmployment.Text = "Employment"
        Me.cbEmployment.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.buttonSelectRegion)
        Me.GroupBox2.Controls.Add(Me.comboBoxStateSelection)
        Me.GroupBox2.Controls.Add(Me.rbSelRegion)
        Me.GroupBox2.Controls.Add(Me.rbStateSelection)
        Me.GroupBox2.Controls.Add(Me.rbUserDefined)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(304, 27)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(281, 135)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Region template"
        '
        'buttonSelectRegion
        '
        Me.buttonSelectRegion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonSelectRegion.Location = New System.Drawing.Point(144, 90)
        Me.buttonSelectRegion.Margin = New System.Windows.Forms.Padding(2)
        Me.buttonSelectRegion.Name = "buttonSelectRegion"
        Me.buttonSelectRegion.Size = New System.Drawing.Size(93, 21)
        Me.buttonSelectRegion.TabIndex = 5
        Me.buttonSelectRegion.Text = "Select Region"
        Me.buttonSelectRegion.UseVisualStyleBackColor = True
        '
        'comboBoxStateSelection
        '
        Me.comboBoxStateSelection.FormattingEnabled = True
        Me.comboBoxStateSelection.Location = New System.Drawing.Point(144, 57)
        Me.comboBoxStateSelection.Margin = New System.Windows.Forms.Padding(2)
        Me.comboBoxStateSelection.Name = "comboBoxStateSelection"
        Me.comboBoxStateSelection.Size = New System.Drawing.Size(95, 24)
        Me.comboBoxStateSelection.TabIndex = 4
        '
        'rbSelRegion
        '
        Me.rbSelRegion.AutoSize = True
        Me.rbSelRegion.Location = New System.Drawing.Point(14, 92)
        Me.rbSelRegion.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSelRegion.Name = "rbSelRegion"
        Me.rbSelRegion.Size = New System.Drawing.Size(114, 21)
        Me.rbSelRegion.TabIndex = 2
        Me.rbSelRegion.TabStop = True
        Me.rbSelRegion.Text = "Region based"
        Me.rbSelRegion.UseVisualStyleBackColor = True
        '
        'rbStateSelection
        '
        Me.rbStateSelection.AutoSize = True
        Me.rbStateSelection.Location = New System.Drawing.Point(14, 57)
        Me.rbStateSelection.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStateSelection.Name = "rbStateSelection"
        Me.rbStateSelection.Size = New System.Drawing.Size(102, 21)
        Me.rbStateSelection.TabIndex = 1
        Me.rbStateSelection.TabStop = True
        Me.rbStateSelection.Text = "State based"
        Me.rbStateSelection.UseVisualStyleBackColor = True
        '
        'rbUserDefined
        '
        Me.rbUserDefined.AutoSize = True
        Me.rbUserDefined.Checked = True
        Me.rbUserDefined.Location = New System.Drawing.Point(14, 25)
        Me.rbUserDefined.Margin = New System.Windows.Forms.Padding(2)
        Me.rbUserDefined.Name = "rbUserDefined"
        Me.rbUserDefined.Size = New System.Drawing.Size(107, 21)
        Me.rbUserDefined.TabIndex = 0
        Me.rbUserDefined.TabStop = True
        Me.rbUserDefined.Text = "User defined"
        Me.rbUserDefined.UseVisualStyleBackColor = True
        '
        'UserDefinedRegionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 259)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tboxRegionName)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButtonUDR)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "UserDefinedRegionForm"
        Me.Text = "User Defined Region Template"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CancelButtonUDR As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents tboxRegionName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cbTaxes As CheckBox
    Friend WithEvents cbGOS As CheckBox
    Friend WithEvents cbTVA As CheckBox
    Friend WithEvents cbEC As CheckBox
    Friend WithEvents cbEmployment As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rbSelRegion As RadioButton
    Friend WithEvents rbStateSelection As RadioButton
    Friend WithEvents rbUserDefined As RadioButton
    Friend WithEvents buttonSelectRegion As Button
    Friend WithEvents comboBoxStateSelection As ComboBox
End Class
