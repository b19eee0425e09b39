' Converts a BEAData object into a tag-delimited text document. The public entry point stores its
' argument in the module field and then builds the text from top to bottom: version, parameters,
' header lists, the national tables for the data year, and one block per state. The private table
' helpers read that module field instead of taking a parameter, so they give meaningful output
' only after B2String has set it. Matrices become one tab-separated line per row, vectors become a
' single tab-separated line, and per-state series become one "value<TAB>flag" line per element.
' Option Compare Text makes the license check's "=" comparison case-insensitive.
Option Compare Text
Imports MySql.Data.MySqlClient
Public Module Beadata2String

    ''' <summary>
    ''' Shared state for every private helper below. It is replaced on each B2String call, and
    ''' because it lives at module level, overlapping calls would share it.
    ''' </summary>
    Dim bdat As BEAData

    ''' <summary>
    ''' Produces the whole document as one string. Most opening tags in the parameters section have
    ''' no closing tag: a tag line is simply followed by a "&lt;value X&gt;" line. The ByRef
    ''' argument is only read and stored, never reassigned.
    ''' </summary>
    Public Function B2String(ByRef b As BEAData) As String
        Dim msg = ""
        Dim ack = ""
        Dim data() As Byte
        ' Used only to read LicenseType, which decides how many industry headers are written.
        Dim lic As New LicenseDat()
        bdat = b
        msg = msg + "<Version>" & vbNewLine
        msg = msg + "<value 1.0.2012.1>" & vbNewLine
        msg = msg + "</Version>" & vbNewLine

        msg = msg + "<parameters>" & vbNewLine
        msg = msg + "<n_industries>" & vbNewLine
        msg = msg + "<value " & b.N_INDUSTRIES & ">" & vbNewLine
        msg = msg + "<n_commodities>" & vbNewLine
        msg = msg + "<value " & b.N_COMMODITIES & ">" & vbNewLine
        msg = msg + "<n_base>" & vbNewLine
        ' n_base is not read from the data but derived as N_INDUSTRIES minus 4, so 70 industries
        ' gives 66.
        msg += "<value " & b.N_INDUSTRIES - 4 & ">" & vbNewLine
        msg = msg + "<data_type>" & vbNewLine
        ' Lower-cased so the data type string appears the same whatever casing the enum or value
        ' uses.
        msg = msg + "<value " & b.worksum.DataType.ToString.ToLower & ">" & vbNewLine
        msg = msg + "</parameters>" & vbNewLine

        msg = msg + "<headers>" & vbNewLine

        msg = msg + "<hdrFinDem>" & vbNewLine
        For k = 0 To b.hdrFinDem.Length - 1
            msg = msg + b.hdrFinDem(k) & vbNewLine
        Next
        msg = msg + "</hdrFinDem>" & vbNewLine

        msg = msg + "<hdrInd>" & vbNewLine
        ' Because of Option Compare Text, "full" or "FULL" also matches. A Full license writes
        ' indices 0 to count-6 and the other branch writes 0 to count-5, so with 70 industries the
        ' Full branch writes 65 headers and the other writes 66.
        If lic.LicenseType = "Full" Then
            For k = 0 To b.NTables.getIndustryCount - 6
                msg = msg + b.NTables.hdrInd(k) & vbNewLine
            Next
        Else
            For k = 0 To b.NTables.getIndustryCount - 5
                msg = msg + b.NTables.hdrInd(k) & vbNewLine
            Next
        End If
        msg = msg + "</hdrInd>" & vbNewLine

        msg = msg + "<IndClassification>" & vbNewLine
        For k = 0 To b.IndBaseClass.Length - 1
            msg = msg + b.IndBaseClass(k) & vbNewLine
        Next
        msg = msg + "</IndClassification>" & vbNewLine

        msg = msg + "<hdrIndAdjGov>" & vbNewLine
        For k = 0 To b.NTables.hdrIndAdjGov.Length - 1
            msg = msg + b.NTables.hdrIndAdjGov(k) & vbNewLine
        Next
        msg = msg + "</hdrIndAdjGov>" & vbNewLine

        msg = msg + "<IndAdjGovClass>" & vbNewLine
        For k = 0 To b.IndAdjGovClass.Length - 1
            msg = msg + b.IndAdjGovClass(k) & vbNewLine
        Next
        msg = msg + "</IndAdjGovClass>" & vbNewLine

        msg = msg + "<hdrIndFedStateLocGov>" & vbNewLine
        For k = 0 To b.NTables.hdrIndFedStateLocGov.Length - 1
            msg = msg + b.NTables.hdrIndFedStateLocGov(k) & vbNewLine
        Next
        msg = msg + "</hdrIndFedStateLocGov>" & vbNewLine

        msg = msg + "<IndFedStateLocGovClass>" & vbNewLine
        For k = 0 To b.IndFedStateLocGovClass.Length - 1
            msg = msg + b.IndFedStateLocGovClass(k) & vbNewLine
        Next
        msg = msg + "</IndFedStateLocGovClass>" & vbNewLine

        msg = msg + "<hdrIndTotGov>" & vbNewLine
        For k = 0 To b.NTables.hdrIndTotGov.Length - 1
            msg = msg + b.NTables.hdrIndTotGov(k) & vbNewLine
        Next
        msg = msg + "</hdrIndTotGov>" & vbNewLine

        msg = msg + "<IndTotGovClass>" & vbNewLine
        For k = 0 To b.IndTotGovClass.Length - 1
            msg = msg + b.IndTotGovClass(k) & vbNewLine
        Next
        msg = msg + "</IndTotGovClass>" & vbNewLine

        msg = msg + "<hdrComm>" & vbNewLine
        ' All imputed commodity headers except the last six. With 80 headers, indices 0 to 73 (74
        ' names) are written and the final six are split among the sections that follow.
        For k = 0 To b.NTables.getCommHeadersImputed().Length - 7
            msg = msg + b.NTables.getCommHeadersImputed()(k) & vbNewLine
        Next
        msg = msg + "</hdrComm>" & vbNewLine

        msg = msg + "<hdrCommAdjGov>" & vbNewLine
        ' The four headers from Length-6 to Length-3 of the imputed list. With 80 headers these
        ' are indices 74 to 77.
        For k = b.NTables.getCommHeadersImputed().Length - 6 To b.NTables.getCommHeadersImputed().Length - 3
            msg = msg + b.NTables.getCommHeadersImputed()(k) & vbNewLine
        Next
        msg = msg + "</hdrCommAdjGov>" & vbNewLine

        msg = msg + "<hdrCommFedStateLocGov>" & vbNewLine
        ' Takes exactly two entries, at Length-4 and Length-3, from a different header list, the
        ' FedState one.
        For k = b.NTables.getCommHeadersFedState().Length - 4 To b.NTables.getCommHeadersFedState().Length - 3
            msg = msg + b.NTables.getCommHeadersFedState()(k) & vbNewLine
        Next
        msg = msg + "</hdrCommFedStateLocGov>" & vbNewLine

        msg = msg + "<hdrCommTotGov>" & vbNewLine
        ' A single header: the third from the end of the total-government list.
        msg = msg + b.NTables.getCommHeadersTotal()(b.NTables.getCommHeadersTotal().Length - 3) & vbNewLine
        msg = msg + "</hdrCommTotGov>" & vbNewLine

        msg = msg + "<hdrNoncompImp>" & vbNewLine
        ' The last imputed header goes to the noncompetitive-imports section.
        msg = msg + b.NTables.getCommHeadersImputed()(b.NTables.getCommHeadersImputed().Length - 1) & vbNewLine
        msg = msg + "</hdrNoncompImp>" & vbNewLine

        msg = msg + "<hdrScrap>" & vbNewLine
        ' The second-to-last imputed header goes to the scrap section, which together with the two
        ' lines above accounts for the final six imputed headers.
        msg = msg + b.NTables.getCommHeadersImputed()(b.NTables.getCommHeadersImputed().Length - 2) & vbNewLine
        msg = msg + "</hdrScrap>" & vbNewLine

        msg = msg + "<hdrVA>" & vbNewLine
        For k = 0 To b.hdrVA.Length - 1
            msg = msg + b.hdrVA(k) & vbNewLine
        Next
        msg = msg + "</hdrVA>" & vbNewLine

        msg = msg + "</headers>" & vbNewLine

        msg = msg + "<data>" & vbNewLine
        msg = msg + "<year>" & vbNewLine
        ' The year tag stays open until after the state data, so the descriptive fields, the
        ' national tables and every State block are nested inside it.
        msg = msg + "<value " & b.worksum.datayear & ">" & vbNewLine
        '****** Pre DataLabel ********
        msg = msg + "<DataLabel>" & vbNewLine
        msg = msg + b.worksum.DataLabel & vbNewLine
        msg = msg + "</DataLabel>" & vbNewLine
        msg = msg + "<DataType>" & vbNewLine
        ' Uses "&" to force text concatenation whatever type DataTypeCode has.
        msg = msg & b.worksum.DataTypeCode & vbNewLine
        msg = msg + "</DataType>" & vbNewLine
        msg = msg + "<TimeStamp>" & vbNewLine
        msg += b.worksum.DataTimeStamp & vbNewLine
        msg = msg + "</TimeStamp>" & vbNewLine
        msg = msg + "<IsRegionalized>" & vbNewLine
        msg = msg + b.worksum.dataregionalized & vbNewLine
        msg = msg + "</IsRegionalized>" & vbNewLine

        msg = msg + "<RegionalizationMethod>" & vbNewLine
        msg = msg + b.worksum.regmethod & vbNewLine
        msg = msg + "</RegionalizationMethod>" & vbNewLine

        msg = msg + "<Region>" & vbNewLine
        msg = msg + b.worksum.regby & vbNewLine
        msg = msg + "</Region>" & vbNewLine

        msg = msg + "<national>" & vbNewLine
        msg = msg + "<tableVA>" & vbNewLine
        ' Each table helper returns text that already ends in a newline, so the closing tag lands
        ' on its own line.
        msg += getVA()
        msg = msg + "</tableVA>" & vbNewLine
        msg = msg + "<a>" & vbNewLine
        msg += geta()
        msg = msg + "</a>" & vbNewLine
        msg = msg + "<tableUse>" & vbNewLine
        msg += getUSE()
        msg = msg + "</tableUse>" & vbNewLine
        msg = msg + "<tableMake>" & vbNewLine
        msg += getMAKE()
        msg = msg + "</tableMake>" & vbNewLine
        msg = msg + "<tableFinDem>" & vbNewLine
        msg += getFinDem()
        msg = msg + "</tableFinDem>" & vbNewLine
        msg = msg + "<tableImp>" & vbNewLine
        msg += getImports()
        msg = msg + "</tableImp>" & vbNewLine
        msg = msg + "<tableEmployment>" & vbNewLine
        msg += getEmployment()
        msg = msg + "</tableEmployment>" & vbNewLine
        msg = msg + "<tableFTE_Ratio>" & vbNewLine
        msg += getFTERatio()
        msg = msg + "</tableFTE_Ratio>" & vbNewLine
        msg = msg + "<tablePCE>" & vbNewLine
        msg += getPCE()
        msg = msg + "</tablePCE>" & vbNewLine
        msg = msg + "<tablePersonalIncome>" & vbNewLine
        ' Uses "&" because the helper returns a Double. With "+", Visual Basic would try numeric
        ' addition and convert msg to a number.
        msg = msg & getPersonalIncome() & vbNewLine
        msg = msg + "</tablePersonalIncome>" & vbNewLine
        msg = msg + "<tableDisposableIncome>" & vbNewLine
        msg = msg & getDisposableIncome() & vbNewLine
        msg = msg + "</tableDisposableIncome>" & vbNewLine
        msg = msg + "<tableTotFedExp_2005>" & vbNewLine
        ' The federal and state-local expenditure totals always come straight from bdat, whereas
        ' the two income values above may come from the form when the data is regionalized.
        msg = msg & bdat.TotFedExp_2005 & vbNewLine
        msg = msg + "</tableTotFedExp_2005>" & vbNewLine
        msg = msg + "<tableTotSLExp_2008>" & vbNewLine
        msg = msg & bdat.TotSLExp_2008 & vbNewLine
        msg = msg + "</tableTotSLExp_2008>" & vbNewLine
        msg = msg + "</national>" & vbNewLine

        msg = msg + "<StateData>" & vbNewLine
        ' The state count is written as a bare line before the State blocks. Each block then
        ' carries the state key in a "<value j>" line, followed by that state's fields.
        Dim icount = bdat.RegStateData.getNumberOfStates
        msg = msg & icount & vbNewLine
        For Each j In bdat.RegStateData.States
            msg = msg + "<State>" & vbNewLine
            msg = msg + "<value " & j & ">" & vbNewLine
            msg = msg + getState(bdat.RegStateData.GetState(j))
            msg = msg + "</State>" & vbNewLine
        Next
        msg = msg + "</StateData>" & vbNewLine

        msg = msg + "</year>" & vbNewLine
        msg = msg + "</data>" & vbNewLine

        ack = msg
        B2String = ack
    End Function

    ''' <summary>
    ''' When the regionalized flag contains "Yes", the value is read from the main form at the year
    ''' combo box's current selected index, so the form's selection at call time decides the value.
    ''' Otherwise the stored disposable income is used. String.Contains is case-sensitive and is not
    ''' affected by Option Compare Text.
    ''' </summary>
    Private Function getDisposableIncome() As Double
        Dim dincome As Double = bdat.PersonalIncome
        If bdat.worksum.dataregionalized.Contains("Yes") Then
            dincome = frmMain.MeDisposableIncomeM(frmMain.YearSelect_CBoxTS.SelectedIndex)
        Else
            dincome = bdat.DisposableIncome
        End If
        Return dincome
    End Function

    ''' <summary>
    ''' Same selection rule as the disposable-income helper: the regionalized case reads the main
    ''' form's array at the selected year index, and the other case reads bdat.PersonalIncome.
    ''' </summary>
    Private Function getPersonalIncome() As Double
        Dim pincome As Double = bdat.PersonalIncome
        If bdat.worksum.dataregionalized.Contains("Yes") Then
            pincome = frmMain.MePersonalIncomeM(frmMain.YearSelect_CBoxTS.SelectedIndex)
        Else
            pincome = bdat.PersonalIncome
        End If
        Return pincome
    End Function

    ''' <summary>
    ''' Builds one line per VA row with its cells joined by tabs. Trim strips the trailing tab, so a
    ''' row of 1.5 and 2 becomes "1.5&lt;TAB&gt;2". A table with no rows yields an empty string.
    ''' </summary>
    Private Function getVA() As String
        Dim ack = ""
        For k = 0 To bdat.NTables.VA.NoRows - 1
            Dim msg = ""
            For m = 0 To bdat.NTables.VA.NoCols - 1
                msg = msg & bdat.NTables.VA(k, m) & vbTab
            Next
            ack = ack + msg.Trim & vbNewLine
        Next
        Return ack
    End Function
    ''' <summary>
    ''' Writes the whole vector on one tab-separated line. An empty vector still yields a single
    ''' newline.
    ''' </summary>
    Private Function geta() As String
        Dim ack = ""
        Dim msg = ""
        For k = 0 To bdat.a.Count - 1
            msg = msg & bdat.a(k) & vbTab
        Next
        ack = ack + msg.Trim & vbNewLine
        Return ack
    End Function
    ''' <summary>
    ''' Reads the Use table held directly on bdat, not the one under NTables, and writes one
    ''' tab-separated line per row.
    ''' </summary>
    Private Function getUSE() As String
        Dim ack = ""
        For k = 0 To bdat.Use.NoRows - 1
            Dim msg = ""
            For m = 0 To bdat.Use.NoCols - 1
                msg = msg & bdat.Use(k, m) & vbTab
            Next
            ack = ack + msg.Trim & vbNewLine
        Next
        Return ack
    End Function
    ''' <summary>
    ''' Make() is called again for every row, column and cell access. Each call must return the same
    ''' table for the bounds and values to stay consistent.
    ''' </summary>
    Private Function getMAKE() As String
        Dim ack = ""
        For k = 0 To bdat.NTables.Make().NoRows - 1
            Dim msg = ""
            For m = 0 To bdat.NTables.Make().NoCols - 1
                msg = msg & bdat.NTables.Make()(k, m) & vbTab
            Next
            ack = ack + msg.Trim & vbNewLine
        Next
        Return ack
    End Function
    ''' <summary>
    ''' Final demand matrix, one tab-separated line per row, with the same Trim handling as the
    ''' other matrices.
    ''' </summary>
    Private Function getFinDem() As String
        Dim ack = ""
        For k = 0 To bdat.FinDem.NoRows - 1
            Dim msg = ""
            For m = 0 To bdat.FinDem.NoCols - 1
                msg = msg & bdat.FinDem(k, m) & vbTab
            Next
            ack = ack + msg.Trim & vbNewLine
        Next
        Return ack
    End Function
    ''' <summary>
    ''' Writes only row 0 of the import table, as a single tab-separated line, whatever the number
    ''' of rows.
    ''' </summary>
    Private Function getImports() As String
        Dim ack = ""
        Dim msg = ""
        For k = 0 To bdat.Import.NoCols - 1
            msg = msg & bdat.Import(0, k) & vbTab
        Next
        ack = ack + msg.Trim & vbNewLine

        Return ack
    End Function
    ''' <summary>
    ''' National PCE values are written on one tab-separated line, unlike the per-state PCE, which
    ''' puts each value on its own line.
    ''' </summary>
    Private Function getPCE() As String
        Dim ack = ""
        Dim msg = ""
        For k = 0 To bdat.NTables.PCE.Count - 1
            msg = msg & bdat.NTables.PCE(k) & vbTab
        Next
        ack = ack + msg.Trim & vbNewLine

        Return ack
    End Function
    ''' <summary>
    ''' The regionalized flag decides the source: regional job counts when it contains "Yes",
    ''' national job counts otherwise. Either way the output is one tab-separated line.
    ''' </summary>
    Private Function getEmployment() As String
        Dim ack = ""
        Dim msg = ""
        If bdat.worksum.dataregionalized.Contains("Yes") Then
            For k = 0 To bdat.NTables.RegEmployment_JOBS.Count - 1
                msg = msg & bdat.NTables.RegEmployment_JOBS(k) & vbTab
            Next
        Else
            For k = 0 To bdat.NTables.Employment_JOBS.Count - 1
                msg = msg & bdat.NTables.Employment_JOBS(k) & vbTab
            Next
        End If
        ack = ack + msg.Trim & vbNewLine
        Return ack
    End Function
    ''' <summary>
    ''' Writes the imputed jobs-to-FTE ratios as a single tab-separated line.
    ''' </summary>
    Private Function getFTERatio() As String
        Dim ack = ""
        Dim msg = ""
        For k = 0 To bdat.NTables.FTE_Ratio.jobs2fte_ratio_imputed.Count - 1
            msg = msg & bdat.NTables.FTE_Ratio.jobs2fte_ratio_imputed(k) & vbTab
        Next
        ack = ack + msg.Trim & vbNewLine
        Return ack
    End Function
    ''' <summary>
    ''' Emits one state's block in a fixed order: four scalar values, then five groups. The first
    ''' four groups are employment, earnings compensation, taxes on production, gross operating
    ''' surplus and GDP, each with base, FedStateGov, ImputedGov and TotalGov parts. The last is the
    ''' state PCE. Scalars use "&amp;" so numeric values are appended as text.
    ''' </summary>
    Private Function getState(ByRef sd As StateData) As String
        Dim ack = ""
        ack = ack + "<statePersonalIncome>" & vbNewLine
        ack = ack & sd.PersonalIncome & vbNewLine
        ack = ack + "</statePersonalIncome>" & vbNewLine
        ack = ack + "<stateTotFedExp>" & vbNewLine
        ack = ack & sd.TotFedExp & vbNewLine
        ack = ack + "</stateTotFedExp>" & vbNewLine
        ack = ack + "<stateTotSLEExp>" & vbNewLine
        ack = ack & sd.TotSLEExp & vbNewLine
        ack = ack + "</stateTotSLEExp>" & vbNewLine
        ack = ack + "<stateDisposableIncome>" & vbNewLine
        ack = ack & sd.DisposableIncome & vbNewLine
        ack = ack + "</stateDisposableIncome>" & vbNewLine
        'Employment

        ack = ack + "<stateEmploymentBase>" & vbNewLine
        ack = ack + getStateEmploymentBase(sd)
        ack = ack + "</stateEmploymentBase>" & vbNewLine
        ack = ack + "<stateEmploymentFedStateGov>" & vbNewLine
        ack = ack + getStateEmploymentFedStateGov(sd)
        ack = ack + "</stateEmploymentFedStateGov>" & vbNewLine
        ack = ack + "<stateEmploymentImputedGov>" & vbNewLine
        ack = ack + getStateEmploymentImputedGov(sd)
        ack = ack + "</stateEmploymentImputedGov>" & vbNewLine
        ack = ack + "<stateEmploymentTotalGov>" & vbNewLine
        ack = ack + getStateEmploymentTotalGov(sd)
        ack = ack + "</stateEmploymentTotalGov>" & vbNewLine

        'Earnings Compensation
        ack = ack + "<stateECBase>" & vbNewLine
        ack = ack + getStateECBase(sd)
        ack = ack + "</stateECBase>" & vbNewLine
        ack = ack + "<stateECFedStateGov>" & vbNewLine
        ack = ack + getStateECFedStateGov(sd)
        ack = ack + "</stateECFedStateGov>" & vbNewLine
        ack = ack + "<stateECImputedGov>" & vbNewLine
        ack = ack + getStateECImputedGov(sd)
        ack = ack + "</stateECImputedGov>" & vbNewLine
        ack = ack + "<stateECTotalGov>" & vbNewLine
        ack = ack + getStateECTotalGov(sd)
        ack = ack + "</stateECTotalGov>" & vbNewLine

        'Taxes on Production
        ack = ack + "<stateTBase>" & vbNewLine
        ack = ack + getStateTBase(sd)
        ack = ack + "</stateTBase>" & vbNewLine
        ack = ack + "<stateTFedStateGov>" & vbNewLine
        ack = ack + getStateTFedStateGov(sd)
        ack = ack + "</stateTFedStateGov>" & vbNewLine
        ack = ack + "<stateTImputedGov>" & vbNewLine
        ack = ack + getStateTImputedGov(sd)
        ack = ack + "</stateTImputedGov>" & vbNewLine
        ack = ack + "<stateTTotalGov>" & vbNewLine
        ack = ack + getStateTTotalGov(sd)
        ack = ack + "</stateTTotalGov>" & vbNewLine

        'gross operating suplus
        ack = ack + "<stateGOSBase>" & vbNewLine
        ack = ack + getStateGOSBase(sd)
        ack = ack + "</stateGOSBase>" & vbNewLine
        ack = ack + "<stateGOSFedStateGov>" & vbNewLine
        ack = ack + getStateGOSFedStateGov(sd)
        ack = ack + "</stateGOSFedStateGov>" & vbNewLine
        ack = ack + "<stateGOSImputedGov>" & vbNewLine
        ack = ack + getStateGOSImputedGov(sd)
        ack = ack + "</stateGOSImputedGov>" & vbNewLine
        ack = ack + "<stateGOSTotalGov>" & vbNewLine
        ack = ack + getStateGOSTotalGov(sd)
        ack = ack + "</stateGOSTotalGov>" & vbNewLine

        ' Gross domestic Product
        ack = ack + "<stateGDPBase>" & vbNewLine
        ack = ack + getStateGDPBase(sd)
        ack = ack + "</stateGDPBase>" & vbNewLine
        ack = ack + "<stateGDPFedStateGov>" & vbNewLine
        ack = ack + getStateGDPFedStateGov(sd)
        ack = ack + "</stateGDPFedStateGov>" & vbNewLine
        ack = ack + "<stateGDPImputedGov>" & vbNewLine
        ack = ack + getStateGDPImputedGov(sd)
        ack = ack + "</stateGDPImputedGov>" & vbNewLine
        ack = ack + "<stateGDPTotalGov>" & vbNewLine
        ack = ack + getStateGDPTotalGov(sd)
        ack = ack + "</stateGDPTotalGov>" & vbNewLine
        ack = ack + "<statePCE>" & vbNewLine
        ack = ack + getStatePCE(sd)
        ack = ack + "</statePCE>" & vbNewLine
        Return ack
    End Function
    ''' <summary>
    ''' One PCE value per line, with no flag column.
    ''' </summary>
    Private Function getStatePCE(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.PCE_Table.Count - 1
            pce = pce & sd2.PCE_Table(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Each line pairs a value with the flag at the same index. The flag list must be at least as
    ''' long as the value list, or the indexing fails.
    ''' </summary>
    Private Function getStateEmploymentBase(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.Employment_base.Count - 1
            pce = pce & sd2.Employment_base(k) & vbTab & sd2.Employment_base_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Same value-and-flag layout for federal and state government employment.
    ''' </summary>
    Private Function getStateEmploymentFedStateGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.Employment_FedState_Gov.Count - 1
            pce = pce & sd2.Employment_FedState_Gov(k) & vbTab & sd2.Employment_FedState_Gov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Same value-and-flag layout for imputed government employment.
    ''' </summary>
    Private Function getStateEmploymentImputedGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.Employment_ImpGov.Count - 1
            pce = pce & sd2.Employment_ImpGov(k) & vbTab & sd2.Employment_ImpGov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    Private Function getStateEmploymentTotalGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        ' Only element 0 of the total-government series and its flag are written, giving exactly
        ' one line.
        pce = pce & sd2.Employment_TotalGov(0) & vbTab & sd2.Employment_TotalGov_flag(0) & vbNewLine
        Return pce
    End Function
    ''' <summary>
    ''' Earnings compensation by base industry, one value and flag per line.
    ''' </summary>
    Private Function getStateECBase(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.EC_base.Count - 1
            pce = pce & sd2.EC_base(k) & vbTab & sd2.EC_base_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Earnings compensation for federal and state government, one value and flag per line.
    ''' </summary>
    Private Function getStateECFedStateGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.EC_FedState_Gov.Count - 1
            pce = pce & sd2.EC_FedState_Gov(k) & vbTab & sd2.EC_FedState_Gov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Earnings compensation for imputed government, one value and flag per line.
    ''' </summary>
    Private Function getStateECImputedGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.EC_ImpGov.Count - 1
            pce = pce & sd2.EC_ImpGov(k) & vbTab & sd2.EC_ImpGov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    Private Function getStateECTotalGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        ' Only the first total-government earnings value and its flag are written.
        pce = pce & sd2.EC_TotalGov(0) & vbTab & sd2.EC_TotalGov_flag(0) & vbNewLine
        Return pce
    End Function
    ''' <summary>
    ''' Taxes on production by base industry, one value and flag per line.
    ''' </summary>
    Private Function getStateTBase(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.T_base.Count - 1
            pce = pce & sd2.T_base(k) & vbTab & sd2.T_base_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Taxes on production for federal and state government, one value and flag per line.
    ''' </summary>
    Private Function getStateTFedStateGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.T_FedState_Gov.Count - 1
            pce = pce & sd2.T_FedState_Gov(k) & vbTab & sd2.T_FedState_Gov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Taxes on production for imputed government, one value and flag per line.
    ''' </summary>
    Private Function getStateTImputedGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.T_ImpGov.Count - 1
            pce = pce & sd2.T_ImpGov(k) & vbTab & sd2.T_ImpGov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    Private Function getStateTTotalGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        ' Only element 0 of the total-government taxes series is written.
        pce = pce & sd2.T_TotalGov(0) & vbTab & sd2.T_TotalGov_flag(0) & vbNewLine
        Return pce
    End Function
    ''' <summary>
    ''' Gross operating surplus by base industry, one value and flag per line.
    ''' </summary>
    Private Function getStateGOSBase(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.GOS_base.Count - 1
            pce = pce & sd2.GOS_base(k) & vbTab & sd2.GOS_base_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Gross operating surplus for federal and state government, one value and flag per line.
    ''' </summary>
    Private Function getStateGOSFedStateGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.GOS_FedState_Gov.Count - 1
            pce = pce & sd2.GOS_FedState_Gov(k) & vbTab & sd2.GOS_FedState_Gov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' Gross operating surplus for imputed government, one value and flag per line.
    ''' </summary>
    Private Function getStateGOSImputedGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.GOS_ImpGov.Count - 1
            pce = pce & sd2.GOS_ImpGov(k) & vbTab & sd2.GOS_ImpGov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    Private Function getStateGOSTotalGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        ' Only element 0 of the total-government surplus series and its flag are written.
        pce = pce & sd2.GOS_TotalGov(0) & vbTab & sd2.GOS_TotalGov_flag(0) & vbNewLine
        Return pce
    End Function
    ''' <summary>
    ''' GDP by base industry, one value and flag per line.
    ''' </summary>
    Private Function getStateGDPBase(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.GDP_base.Count - 1
            pce = pce & sd2.GDP_base(k) & vbTab & sd2.GDP_base_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' GDP for federal and state government, one value and flag per line.
    ''' </summary>
    Private Function getStateGDPFedStateGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.GDP_FedState_Gov.Count - 1
            pce = pce & sd2.GDP_FedState_Gov(k) & vbTab & sd2.GDP_FedState_Gov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    ''' <summary>
    ''' GDP for imputed government, one value and flag per line.
    ''' </summary>
    Private Function getStateGDPImputedGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        For k = 0 To sd2.GDP_ImpGov.Count - 1
            pce = pce & sd2.GDP_ImpGov(k) & vbTab & sd2.GDP_ImpGov_flag(k) & vbNewLine
        Next
        Return pce
    End Function
    Private Function getStateGDPTotalGov(ByRef sd2 As StateData) As String
        Dim pce = ""
        ' Only element 0 of the total-government GDP series is written, as a single value and flag
        ' line.
        pce = pce & sd2.GDP_TotalGov(0) & vbTab & sd2.GDP_TotalGov_flag(0) & vbNewLine
        Return pce
    End Function
End Module
