<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New MenuStrip
        Me.ToolStrip1 = New ToolStrip
        Me.TabControl1 = New TabControl With {.Dock = DockStyle.Fill}
        Me.txtSummary = New TextBox With {.Dock = DockStyle.Right, .Multiline = True, .ReadOnly = True, .WordWrap = False, .Width = 420, .Font = New Font("Courier New", 8.25!)}
        Me.YearSelect_CBoxTS = New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .ToolTipText = "Year"}
        Me.tsIncreaseDecimal = New ToolStripButton("", My.Resources.Increase_Decimal) With {.ToolTipText = "Increase Decimal"}
        Me.tsDecreaseDecimal = New ToolStripButton("", My.Resources.Decrease_Decimal) With {.ToolTipText = "Decrease Decimal"}
        Me.miOpen = New ToolStripMenuItem("&Open...")
        Me.miSaveAs = New ToolStripMenuItem("Save &As...")
        Me.miFloat = New ToolStripMenuItem("&Float Tab")
        Me.miCloseTab = New ToolStripMenuItem("&Close Tab")
        Me.miExit = New ToolStripMenuItem("E&xit")
        Me.miEditMake = New ToolStripMenuItem("&Make Table...")
        Me.miEditUse = New ToolStripMenuItem("&Use Table...")
        Me.miEditFD = New ToolStripMenuItem("&Final Demand...")
        Me.miEditState = New ToolStripMenuItem("&State Data")
        Me.miAggregate = New ToolStripMenuItem("&Aggregate...")
        Me.miRegionalize = New ToolStripMenuItem("&Regionalize...")
        Me.miRequirements = New ToolStripMenuItem("Requirements &Tables")
        Me.miImpacts = New ToolStripMenuItem("&Impacts...")
        Me.miImpactInd1 = New ToolStripMenuItem("Type I, Industry")
        Me.miImpactInd2 = New ToolStripMenuItem("Type II, Industry")
        Me.miImpactComm1 = New ToolStripMenuItem("Type I, Commodity")
        Me.miImpactComm2 = New ToolStripMenuItem("Type II, Commodity")
        Me.miGovImputed = New ToolStripMenuItem("Imputed Government") With {.Checked = True}
        Me.miGovFedState = New ToolStripMenuItem("Federal and State with Local")
        Me.miGovTotal = New ToolStripMenuItem("Total Government")
        Me.miUnitsFTE = New ToolStripMenuItem("Employment in FTE") With {.Checked = True}
        Me.miUnitsJobs = New ToolStripMenuItem("Employment in Jobs")
        Me.miImpactInd1.Name = "miImpactInd1"
        Me.miImpactInd2.Name = "miImpactInd2"
        Me.miImpactComm1.Name = "miImpactComm1"
        Me.miImpactComm2.Name = "miImpactComm2"
        Me.MenuStrip1.Items.AddRange({
            New ToolStripMenuItem("&File", Nothing, {Me.miOpen, Me.miSaveAs, New ToolStripSeparator, Me.miFloat, Me.miCloseTab, New ToolStripSeparator, Me.miExit}),
            New ToolStripMenuItem("&Edit", Nothing, {Me.miEditMake, Me.miEditUse, Me.miEditFD, Me.miEditState}),
            New ToolStripMenuItem("&Analysis", Nothing, {Me.miAggregate, Me.miRegionalize, Me.miRequirements, Me.miImpacts,
                New ToolStripMenuItem("Impact Type", Nothing, {Me.miImpactInd1, Me.miImpactInd2, Me.miImpactComm1, Me.miImpactComm2})}),
            New ToolStripMenuItem("&Preferences", Nothing, {Me.miGovImputed, Me.miGovFedState, Me.miGovTotal, New ToolStripSeparator, Me.miUnitsFTE, Me.miUnitsJobs})})
        Me.ToolStrip1.Items.AddRange({Me.YearSelect_CBoxTS, Me.tsIncreaseDecimal, Me.tsDecreaseDecimal})
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtSummary)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.ClientSize = New Size(1200, 760)
        Me.Icon = My.Resources.Icon1
        Me.Name = "frmMain"
        Me.Text = "IO-SNAP"
    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents txtSummary As TextBox
    Friend WithEvents YearSelect_CBoxTS As ToolStripComboBox
    Friend WithEvents tsIncreaseDecimal, tsDecreaseDecimal As ToolStripButton
    Friend WithEvents miOpen, miSaveAs, miFloat, miCloseTab, miExit As ToolStripMenuItem
    Friend WithEvents miEditMake, miEditUse, miEditFD, miEditState As ToolStripMenuItem
    Friend WithEvents miAggregate, miRegionalize, miRequirements, miImpacts As ToolStripMenuItem
    Friend WithEvents miImpactInd1, miImpactInd2, miImpactComm1, miImpactComm2 As ToolStripMenuItem
    Friend WithEvents miGovImputed, miGovFedState, miGovTotal, miUnitsFTE, miUnitsJobs As ToolStripMenuItem
End Class
