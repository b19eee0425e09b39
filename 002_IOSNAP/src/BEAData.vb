Option Compare Text

Imports Matrix_Lib

''' <summary>
''' The active dataset: the national tables (NTables, in the imputed layout of NatTables: the last
''' 4 industries are government, the last 2 commodities are scrap and non-comparable imports),
''' the state data, the headers and the summary. Use, FinDem, Import, a and hdrComm are NTables'
''' own values. VA rows are compensation of employees, taxes, gross operating surplus.
''' </summary>
<Serializable()> Public Class BEAData
    Public Enum DataState
        Empty
        Loaded
    End Enum
    Public Enum eMethod
        ValueAdded
        Income
        Income2
        Employment
        Output
    End Enum
    Public eDataState As DataState = DataState.Empty
    Public RegMethod As eMethod = eMethod.ValueAdded
    Public NTables As New NatTables
    Public worksum As SummaryDat
    Public RegStateData As New RegionalData
    Public GovernmentAggStatus As New GenDataStatus
    Public StateIDs As New StateCodeNames
    Public stateCodes As StateCodeNames = StateIDs
    Public RegionSelected As StateData
    Public N_INDUSTRIES, N_COMMODITIES, N_INDUSTRIES_BASE As Integer
    Public PersonalIncome, DisposableIncome, TotFedExp_2005, TotSLExp_2008 As Double
    Public hdrVA(), hdrFinDem(), IndBaseClass(), IndAdjGovClass(), IndFedStateLocGovClass(), IndTotGovClass(), IndExpandedGovClass() As String
    Public hdrCommBase(), hdrCommAdjGov(), hdrCommFedStateLocGov(), hdrCommTotGov(), hdrCommExpandedGov(), hdrNoncompImp(), hdrScrap() As String
    Public isEdited, userNCI, userScrap As Boolean
    Public VAProvided(3) As Boolean
    Public Regionalizer, regdatinp As Vector
    ''' <summary>
    ''' Set by Regionalize: per commodity, the share of local demand that the region supplies.
    ''' </summary>
    Public SupplyPercent As Vector
    ''' <summary>
    ''' Per commodity, the share of regional output shipped out although local demand exists.
    ''' </summary>
    Public CrossHauling As Vector
    ' The national tables that Regionalize starts from, kept while the data are regionalized.
    Private natTables As NatTables

    Public Property Use As Matrix
        Get
            Return NTables.Use
        End Get
        Set(value As Matrix)
            NTables.Use = value
        End Set
    End Property
    Public Property FinDem As Matrix
        Get
            Return NTables.FinDem
        End Get
        Set(value As Matrix)
            NTables.FinDem = value
        End Set
    End Property
    Public Property Import As Matrix
        Get
            Return NTables.Import
        End Get
        Set(value As Matrix)
            NTables.Import = value
        End Set
    End Property
    Public Property a As Vector
        Get
            Return NTables.a
        End Get
        Set(value As Vector)
            NTables.a = value
        End Set
    End Property
    Public Property hdrComm As String()
        Get
            Return NTables.hdrComm
        End Get
        Set(value As String())
            NTables.hdrComm = value
        End Set
    End Property
    ''' <summary>
    ''' Industry output: the Make table's row sums.
    ''' </summary>
    Public ReadOnly Property g As Vector
        Get
            Return NTables.Make.RowSum
        End Get
    End Property
    ''' <summary>
    ''' Compensation of employees by industry (the first VA row).
    ''' </summary>
    Public ReadOnly Property EC As Vector
        Get
            Dim v As New Vector(NTables.VA.NoCols)
            For i As Integer = 0 To v.Count - 1
                v(i) = Item(i)
            Next
            Return v
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal i As Integer) As Double
        Get
            Return NTables.VA(0, i)
        End Get
    End Property
    Public ReadOnly Property EmploymentReg As Vector
        Get
            Return NTables.RegEmployment
        End Get
    End Property

    ''' <summary>
    ''' Builds the imputed headers: base industries then the 4 government ones; base commodities,
    ''' the 4 government commodities, scrap, non-comparable imports (the order Beadata2String
    ''' writes them back in).
    ''' </summary>
    Public Sub SetupHeaders()
        NTables.hdrInd = NTables.hdrIndBase.Concat(NTables.hdrIndAdjGov).ToArray
        NTables.hdrComm = hdrCommBase.Concat(hdrCommAdjGov).Concat(hdrScrap).Concat(hdrNoncompImp).ToArray
    End Sub

    ''' <summary>
    ''' Drops any regionalization: the data are national again.
    ''' </summary>
    Public Sub RegReset()
        natTables = Nothing
        RegionSelected = Nothing
        Regionalizer = Nothing
        SupplyPercent = Nothing
        CrossHauling = Nothing
        For i As Integer = 0 To VAProvided.GetUpperBound(0)
            VAProvided(i) = False
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the Total and FedState views of Make and Use from the imputed tables, after the
    ''' imputed tables were changed cell by cell.
    ''' </summary>
    Public Sub ConsolidateData()
        Dim lvl = GovernmentAggStatus.getAggLevel
        GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
        NTables.SetMake(NTables.Make)
        NTables.SetUse(NTables.Use)
        GovernmentAggStatus.setAggLevel(lvl)
    End Sub

    ''' <summary>
    ''' Scrap is the second last commodity: its Make column, by industry.
    ''' </summary>
    Public Sub ExtractScrapFromMake()
        NTables.Scrap = makeColumn(NTables.Make.NoCols - 2)
    End Sub
    ''' <summary>
    ''' Non-comparable imports are the last commodity: its Make column, by industry.
    ''' </summary>
    Public Sub ExtractNCIFromMake()
        NTables.NCI = makeColumn(NTables.Make.NoCols - 1)
    End Sub
    ''' <summary>
    ''' Writes the NCI row back as the Make table's last column (after a user set NCI).
    ''' </summary>
    Public Sub putNCIToMake()
        Dim m As Matrix = NTables.Make.Clone
        For i As Integer = 0 To m.NoRows - 1
            m(i, m.NoCols - 1) = NTables.NCI(0, i)
        Next
        NTables.SetMake(m)
    End Sub
    Private Function makeColumn(ByVal c As Integer) As Matrix
        Dim t As New Matrix(1, NTables.Make.NoRows)
        For i As Integer = 0 To t.NoCols - 1
            t(0, i) = NTables.Make(i, c)
        Next
        Return t
    End Function

    Private Function exportsColumn() As Integer
        Return Array.FindIndex(hdrFinDem, Function(h) h Like "*export*")
    End Function

    ''' <summary>
    ''' After an edit, restores each commodity's balance: output + imports = intermediate use +
    ''' final demand. Imports take up the gap; where output exceeds demand, imports are zero and
    ''' the surplus goes to the exports column of final demand.
    ''' </summary>
    Public Sub ImportExportUpdate()
        Dim lvl = GovernmentAggStatus.getAggLevel
        GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
        Dim q As Vector = Matrix.ColSum(NTables.Make)
        Dim u As Vector = NTables.Use.RowSum
        Dim y As Matrix = NTables.FinDem
        Dim fd As Vector = y.RowSum
        Dim m As Matrix = NTables.Import
        Dim x As Integer = exportsColumn()
        For c As Integer = 0 To q.Count - 1
            Dim gap As Double = u(c) + fd(c) - q(c)
            If gap < 0 And x >= 0 Then
                y(c, x) -= gap
                gap = 0
            End If
            m(0, c) = gap
        Next
        ConsolidateData()
        GovernmentAggStatus.setAggLevel(lvl)
    End Sub

    ''' <summary>
    ''' Sums the entries of v into the groups of map: entry i goes to group map(i).
    ''' </summary>
    Public Shared Function AggVector(ByVal v As Vector, ByVal map As Integer(), ByVal n As Integer) As Vector
        Dim t As New Vector(n)
        For i As Integer = 0 To v.Count - 1
            t(map(i)) += v(i)
        Next
        Return t
    End Function
    Private Shared Function AggMatrix(ByVal m As Matrix, ByVal rowMap As Integer(), ByVal colMap As Integer()) As Matrix
        Dim t As New Matrix(If(rowMap Is Nothing, m.NoRows, rowMap.Max + 1), If(colMap Is Nothing, m.NoCols, colMap.Max + 1))
        For i As Integer = 0 To m.NoRows - 1
            For j As Integer = 0 To m.NoCols - 1
                t(If(rowMap Is Nothing, i, rowMap(i)), If(colMap Is Nothing, j, colMap(j))) += m(i, j)
            Next
        Next
        Return t
    End Function

    ''' <summary>
    ''' Sums industries by AggInd and commodities by AggComm in every national table, the
    ''' employment and the state data; the FTE ratios follow the summed employment. Runs on the
    ''' imputed layout, where government is last and keeps its own groups.
    ''' </summary>
    Public Sub Aggregate(ByVal AggInd As Integer(), ByVal AggComm As Integer())
        Dim lvl = GovernmentAggStatus.getAggLevel
        GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
        Dim n As Integer = AggInd.Max + 1
        Dim t As NatTables = NTables
        t.VA = AggMatrix(t.VA, Nothing, AggInd)
        t.SetMake(AggMatrix(t.Make, AggInd, AggComm))
        t.SetUse(AggMatrix(t.Use, AggComm, AggInd))
        t.FinDem = AggMatrix(t.FinDem, AggComm, Nothing)
        t.Import = AggMatrix(t.Import, Nothing, AggComm)
        t.PCE = AggVector(t.PCE, AggComm, AggComm.Max + 1)
        t.Employment_JOBS = AggVector(t.Employment_JOBS, AggInd, n)
        t.Employment_FTE = AggVector(t.Employment_FTE, AggInd, n)
        If t.RegEmployment_JOBS.Count = AggInd.Length Then
            t.RegEmployment_JOBS = AggVector(t.RegEmployment_JOBS, AggInd, n)
            t.RegEmployment_FTE = AggVector(t.RegEmployment_FTE, AggInd, n)
        End If
        t.FTE_Ratio.Aggregate(AggInd, AggComm, n, t.Employment_FTE, t.Employment_JOBS, GovernmentAggStatus)
        ExtractScrapFromMake()
        ExtractNCIFromMake()
        RegStateData.Aggregate(AggInd, AggComm, N_INDUSTRIES_BASE, t.FTE_Ratio)
        RegReset()
        GovernmentAggStatus.setAggLevel(lvl)
    End Sub

    ''' <summary>
    ''' Regionalizes the national tables to RegionSelected by value added (RegMethod ValueAdded,
    ''' location-quotient practice): each industry's regional share is the region's GDP over the
    ''' nation's value added in that industry. Regionalizer is national output g times that share;
    ''' the industry's Make row and its Use and VA columns are scaled by it. Final demand is scaled
    ''' by the region's share of all value added, PCE is the region's own, employment the region's.
    ''' SupplyPercent is, per commodity, min(1, regional output less cross-hauling over local
    ''' demand), local demand being intermediate use plus final demand other than exports.
    ''' </summary>
    Public Sub Regionalize()
        Dim lvl = GovernmentAggStatus.getAggLevel
        GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
        If natTables Is Nothing Then natTables = NTables.Clone
        Dim nat As NatTables = natTables
        NTables = nat.Clone
        Dim gdp As Vector = RegionSelected.getGDP
        Dim va As Vector = Matrix.ColSum(nat.VA)
        Dim share As New Vector(va.Count)
        For i As Integer = 0 To va.Count - 1
            If va(i) <> 0 Then share(i) = gdp(i) / va(i)
        Next
        Regionalizer = nat.Make.RowSum * share
        Dim mk As Matrix = nat.Make.Clone, us As Matrix = nat.Use.Clone, v As Matrix = nat.VA.Clone
        For i As Integer = 0 To share.Count - 1
            For c As Integer = 0 To mk.NoCols - 1
                mk(i, c) *= share(i)
                us(c, i) *= share(i)
            Next
            For r As Integer = 0 To v.NoRows - 1
                v(r, i) *= share(i)
            Next
        Next
        NTables.VA = v
        NTables.SetMake(mk)
        NTables.SetUse(us)
        Dim s As Double = Vector.sum(gdp) / Vector.sum(va)
        Dim y As Matrix = nat.FinDem.Clone
        For c As Integer = 0 To y.NoRows - 1
            For k As Integer = 0 To y.NoCols - 1
                y(c, k) *= s
            Next
        Next
        NTables.FinDem = y
        If RegionSelected.PCE_Table.Count = nat.PCE.Count Then NTables.PCE = RegionSelected.PCE_Table.Clone
        ' A state as loaded holds jobs; a region built from states (several, or user-defined) holds
        ' the units its builder saw in worksum.EmploymentStatus (frmRegMethod, MultistateForm).
        NTables.RegEmployment_JOBS = RegionSelected.getEmployment
        If Not RegStateData.StateDt.Contains(RegionSelected) And worksum.EmploymentStatus = SummaryDat.EMPLOYMENT_FTE Then NTables.RegEmployment_JOBS *= NTables.FTE_Ratio.fte2jobs_ratio_imputed
        NTables.RegEmployment_FTE = NTables.RegEmployment_JOBS * NTables.FTE_Ratio.jobs2fte_ratio_imputed
        NTables.Employment_JOBS = NTables.RegEmployment_JOBS.Clone
        NTables.Employment_FTE = NTables.RegEmployment_FTE.Clone
        ExtractScrapFromMake()
        ExtractNCIFromMake()
        ImportExportUpdate()

        Dim q As Vector = Matrix.ColSum(mk)
        Dim demand As Vector = us.RowSum
        Dim x As Integer = exportsColumn()
        For c As Integer = 0 To y.NoRows - 1
            For k As Integer = 0 To y.NoCols - 1
                If k <> x Then demand(c) += NTables.FinDem(c, k)
            Next
        Next
        If CrossHauling Is Nothing Then CrossHauling = New Vector(q.Count)
        SupplyPercent = New Vector(q.Count)
        For c As Integer = 0 To q.Count - 1
            SupplyPercent(c) = If(demand(c) > 0, Math.Min(1, (1 - CrossHauling(c)) * q(c) / demand(c)), 1)
        Next
        GovernmentAggStatus.setAggLevel(lvl)
    End Sub

    ''' <summary>
    ''' Industry-technology requirements from a Make table V (industry by commodity) and a Use table
    ''' U (commodity by industry): direct requirements B = U / industry output, market shares
    ''' D = V / commodity output, and the totals (I - BD)^-1 commodity by commodity, D(I - BD)^-1
    ''' industry by commodity and (I - DB)^-1 industry by industry, in that order.
    ''' </summary>
    Public Shared Function Requirements(ByVal V As Matrix, ByVal U As Matrix) As Matrix()
        Dim g As Vector = V.RowSum, q As Vector = Matrix.ColSum(V)
        Dim B As New Matrix(U.NoRows, U.NoCols), D As New Matrix(V.NoRows, V.NoCols)
        For c As Integer = 0 To U.NoRows - 1
            For i As Integer = 0 To U.NoCols - 1
                If g(i) <> 0 Then B(c, i) = U(c, i) / g(i)
                If q(c) <> 0 Then D(i, c) = V(i, c) / q(c)
            Next
        Next
        Dim cc As Matrix = Matrix.Inverse(Matrix.Identity(U.NoRows) - B * D)
        Return {B, D, cc, D * cc, Matrix.Inverse(Matrix.Identity(V.NoRows) - D * B)}
    End Function

    ''' <summary>
    ''' The active Make and Use (imputed layout); for Type II with households closed: a household
    ''' industry whose output is all compensation of employees, a household commodity bought by
    ''' each industry for its compensation, and households buying the PCE vector.
    ''' </summary>
    Public Function ModelTables(ByVal typeII As Boolean) As Matrix()
        Dim V As Matrix = NTables.Make, U As Matrix = Use
        If Not typeII Then Return {V, U}
        Dim ni As Integer = V.NoRows, nc As Integer = V.NoCols
        Dim V2 As New Matrix(ni + 1, nc + 1), U2 As New Matrix(nc + 1, ni + 1)
        For i As Integer = 0 To ni - 1
            For c As Integer = 0 To nc - 1
                V2(i, c) = V(i, c)
                U2(c, i) = U(c, i)
            Next
            U2(nc, i) = Item(i)
        Next
        For c As Integer = 0 To nc - 1
            U2(c, ni) = NTables.PCE(c)
        Next
        V2(ni, nc) = Vector.sum(EC)
        Return {V2, U2}
    End Function

    ''' <summary>
    ''' Impacts of a final-demand change (by industry, or by commodity) through the Type I or Type
    ''' II total requirements. With supply, each entry is first scaled by the regional supply
    ''' percentage of its commodity (industry i makes commodity i). One row per industry: output,
    ''' employment and each value-added row, each as the industry's ratio to output times the
    ''' output change.
    ''' </summary>
    Public Function Impacts(ByVal shock As Vector, ByVal byCommodity As Boolean, ByVal typeII As Boolean, ByVal supply As Boolean) As Matrix
        Dim lvl = GovernmentAggStatus.getAggLevel
        GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
        Dim mt As Matrix() = ModelTables(typeII)
        Dim tr As Matrix() = Requirements(mt(0), mt(1))
        Dim L As Matrix = If(byCommodity, tr(3), tr(4))
        Dim f As New Matrix(L.NoCols, 1)
        For k As Integer = 0 To shock.Count - 1
            f(k, 0) = shock(k)
            If supply And SupplyPercent IsNot Nothing Then f(k, 0) *= SupplyPercent(k)
        Next
        Dim dg As Matrix = L * f
        Dim g0 As Vector = g, emp As Vector = NTables.Employment, va As Matrix = NTables.VA
        Dim r As New Matrix(g0.Count, 2 + va.NoRows)
        For i As Integer = 0 To g0.Count - 1
            r(i, 0) = dg(i, 0)
            If g0(i) = 0 Then Continue For
            r(i, 1) = emp(i) / g0(i) * dg(i, 0)
            For k As Integer = 0 To va.NoRows - 1
                r(i, 2 + k) = va(k, i) / g0(i) * dg(i, 0)
            Next
        Next
        GovernmentAggStatus.setAggLevel(lvl)
        Return r
    End Function
End Class
