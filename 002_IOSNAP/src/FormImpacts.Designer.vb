<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImpacts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormImpacts))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.miImpactComm1 = New System.Windows.Forms.RadioButton()
        Me.miImpactInd2 = New System.Windows.Forms.RadioButton()
        Me.miImpactInd1 = New System.Windows.Forms.RadioButton()
        Me.miImpactComm2 = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.miImpactComm2)
        Me.GroupBox2.Controls.Add(Me.miImpactComm1)
        Me.GroupBox2.Controls.Add(Me.miImpactInd2)
        Me.GroupBox2.Controls.Add(Me.miImpactInd1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(38, 29)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(281, 169)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Impact Type"
        '
        'miImpactComm1
        '
        Me.miImpactComm1.AutoSize = True
        Me.miImpactComm1.Location = New System.Drawing.Point(14, 92)
        Me.miImpactComm1.Margin = New System.Windows.Forms.Padding(2)
        Me.miImpactComm1.Name = "miImpactComm1"
        Me.miImpactComm1.Size = New System.Drawing.Size(189, 21)
        Me.miImpactComm1.TabIndex = 2
        Me.miImpactComm1.TabStop = True
        Me.miImpactComm1.Text = "Type 1 Commodity-Driven"
        Me.miImpactComm1.UseVisualStyleBackColor = True
        '
        'miImpactInd2
        '
        Me.miImpactInd2.AutoSize = True
        Me.miImpactInd2.Location = New System.Drawing.Point(14, 57)
        Me.miImpactInd2.Margin = New System.Windows.Forms.Padding(2)
        Me.miImpactInd2.Name = "miImpactInd2"
        Me.miImpactInd2.Size = New System.Drawing.Size(170, 21)
        Me.miImpactInd2.TabIndex = 1
        Me.miImpactInd2.TabStop = True
        Me.miImpactInd2.Text = "Type 2 Industry-Driven"
        Me.miImpactInd2.UseVisualStyleBackColor = True
        '
        'miImpactInd1
        '
        Me.miImpactInd1.AutoSize = True
        Me.miImpactInd1.Checked = True
        Me.miImpactInd1.Location = New System.Drawing.Point(14, 25)
        Me.miImpactInd1.Margin = New System.Windows.Forms.Padding(2)
        Me.miImpactInd1.Name = "miImpactInd1"
        Me.miImpactInd1.Size = New System.Drawing.Size(170, 21)
        Me.miImpactInd1.TabIndex = 0
        Me.miImpactInd1.TabStop = True
        Me.miImpactInd1.Text = "Type 1 Industry-Driven"
        Me.miImpactInd1.UseVisualStyleBackColor = True
        '
        'miImpactComm2
        '
        Me.miImpactComm2.AutoSize = True
        Me.miImpactComm2.Location = New System.Drawing.Point(15, 129)
        Me.miImpactComm2.Margin = New System.Windows.Forms.Padding(2)
        Me.miImpactComm2.Name = "miImpactComm2"
        Me.miImpactComm2.Size = New System.Drawing.Size(189, 21)
        Me.miImpactComm2.TabIndex = 3
        Me.miImpactComm2.TabStop = True
        Me.miImpactComm2.Text = "Type 2 Commodity-Driven"
        Me.miImpactComm2.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(36, 213)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 58)
        Me.Button2.TabIndex = 43
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(182, 213)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 58)
        Me.Button1.TabIndex = 46
        Me.Button1.Text = "Next"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FormImpacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 304)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormImpacts"
        Me.Text = "Analysis: Impacts"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents miImpactComm1 As RadioButton
    Friend WithEvents miImpactInd2 As RadioButton
    Friend WithEvents miImpactInd1 As RadioButton
    Friend WithEvents miImpactComm2 As RadioButton
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
End Class
