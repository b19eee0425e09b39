<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgg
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
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgg))
        Me.lbAggs = New System.Windows.Forms.ListBox()
        Me.lbMaster = New System.Windows.Forms.ListBox()
        Me.lbSectInAgg = New System.Windows.Forms.ListBox()
        Me.cmdAddAgg = New System.Windows.Forms.Button()
        Me.cmdRemAgg = New System.Windows.Forms.Button()
        Me.cmdEditAgg = New System.Windows.Forms.Button()
        Me.cmdAddSect = New System.Windows.Forms.Button()
        Me.cmdRemSect = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSet = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(13, 5)
        Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(103, 14)
        Label1.TabIndex = 3
        Label1.Text = "Aggregate Sectors"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(13, 230)
        Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(129, 14)
        Label2.TabIndex = 4
        Label2.Text = "Un-Aggregated Sectors"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(368, 230)
        Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(141, 14)
        Label3.TabIndex = 5
        Label3.Text = "Sectors within Aggregate"
        '
        'lbAggs
        '
        Me.lbAggs.FormattingEnabled = True
        Me.lbAggs.ItemHeight = 14
        Me.lbAggs.Location = New System.Drawing.Point(18, 32)
        Me.lbAggs.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lbAggs.Name = "lbAggs"
        Me.lbAggs.Size = New System.Drawing.Size(319, 172)
        Me.lbAggs.TabIndex = 0
        '
        'lbMaster
        '
        Me.lbMaster.FormattingEnabled = True
        Me.lbMaster.ItemHeight = 14
        Me.lbMaster.Location = New System.Drawing.Point(17, 260)
        Me.lbMaster.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lbMaster.Name = "lbMaster"
        Me.lbMaster.Size = New System.Drawing.Size(229, 242)
        Me.lbMaster.TabIndex = 1
        '
        'lbSectInAgg
        '
        Me.lbSectInAgg.FormattingEnabled = True
        Me.lbSectInAgg.ItemHeight = 14
        Me.lbSectInAgg.Location = New System.Drawing.Point(372, 260)
        Me.lbSectInAgg.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lbSectInAgg.Name = "lbSectInAgg"
        Me.lbSectInAgg.Size = New System.Drawing.Size(234, 242)
        Me.lbSectInAgg.TabIndex = 2
        '
        'cmdAddAgg
        '
        Me.cmdAddAgg.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAgg.Location = New System.Drawing.Point(431, 32)
        Me.cmdAddAgg.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdAddAgg.Name = "cmdAddAgg"
        Me.cmdAddAgg.Size = New System.Drawing.Size(112, 39)
        Me.cmdAddAgg.TabIndex = 6
        Me.cmdAddAgg.Text = "Add Sector"
        Me.cmdAddAgg.UseVisualStyleBackColor = True
        '
        'cmdRemAgg
        '
        Me.cmdRemAgg.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemAgg.Location = New System.Drawing.Point(431, 81)
        Me.cmdRemAgg.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdRemAgg.Name = "cmdRemAgg"
        Me.cmdRemAgg.Size = New System.Drawing.Size(112, 39)
        Me.cmdRemAgg.TabIndex = 7
        Me.cmdRemAgg.Text = "Remove"
        Me.cmdRemAgg.UseVisualStyleBackColor = True
        '
        'cmdEditAgg
        '
        Me.cmdEditAgg.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditAgg.Location = New System.Drawing.Point(431, 130)
        Me.cmdEditAgg.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdEditAgg.Name = "cmdEditAgg"
        Me.cmdEditAgg.Size = New System.Drawing.Size(112, 39)
        Me.cmdEditAgg.TabIndex = 8
        Me.cmdEditAgg.Text = "Rename"
        Me.cmdEditAgg.UseVisualStyleBackColor = True
        '
        'cmdAddSect
        '
        Me.cmdAddSect.Location = New System.Drawing.Point(285, 330)
        Me.cmdAddSect.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdAddSect.Name = "cmdAddSect"
        Me.cmdAddSect.Size = New System.Drawing.Size(52, 39)
        Me.cmdAddSect.TabIndex = 9
        Me.cmdAddSect.Text = ">>"
        Me.cmdAddSect.UseVisualStyleBackColor = True
        '
        'cmdRemSect
        '
        Me.cmdRemSect.Location = New System.Drawing.Point(285, 379)
        Me.cmdRemSect.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdRemSect.Name = "cmdRemSect"
        Me.cmdRemSect.Size = New System.Drawing.Size(52, 39)
        Me.cmdRemSect.TabIndex = 10
        Me.cmdRemSect.Text = "<<"
        Me.cmdRemSect.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(494, 529)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(112, 39)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSet
        '
        Me.cmdSet.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSet.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSet.Location = New System.Drawing.Point(326, 529)
        Me.cmdSet.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdSet.Name = "cmdSet"
        Me.cmdSet.Size = New System.Drawing.Size(144, 39)
        Me.cmdSet.TabIndex = 12
        Me.cmdSet.Text = "Aggregate"
        Me.cmdSet.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(92, 529)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(108, 39)
        Me.cmdSave.TabIndex = 13
        Me.cmdSave.Text = "Save as"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(217, 529)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 39)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Load"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(15, 508)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(329, 14)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Note: Government sector detail is an option in Preferences."
        '
        'frmAgg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 575)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdSet)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdRemSect)
        Me.Controls.Add(Me.cmdAddSect)
        Me.Controls.Add(Me.cmdEditAgg)
        Me.Controls.Add(Me.cmdRemAgg)
        Me.Controls.Add(Me.cmdAddAgg)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.lbSectInAgg)
        Me.Controls.Add(Me.lbMaster)
        Me.Controls.Add(Me.lbAggs)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.MinimumSize = New System.Drawing.Size(629, 614)
        Me.Name = "frmAgg"
        Me.Text = "Aggregation Form"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbAggs As System.Windows.Forms.ListBox
    Friend WithEvents lbMaster As System.Windows.Forms.ListBox
    Friend WithEvents lbSectInAgg As System.Windows.Forms.ListBox
    Friend WithEvents cmdAddAgg As System.Windows.Forms.Button
    Friend WithEvents cmdRemAgg As System.Windows.Forms.Button
    Friend WithEvents cmdEditAgg As System.Windows.Forms.Button
    Friend WithEvents cmdAddSect As System.Windows.Forms.Button
    Friend WithEvents cmdRemSect As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSet As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
