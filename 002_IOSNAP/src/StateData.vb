Imports Matrix_Lib

''' <summary>
''' One state's or region's data. Each measure X (Employment, EC, T, GOS, GDP) is kept by
''' industry as X_base (the n base industries) and X_ImpGov (the 4 imputed government
''' industries, which come last as in NatTables). StateSetup derives the fed-state pairs and the
''' total from the imputed four; getX gives the n + 4 imputed layout. Employment is in jobs until
''' scaleEmploymentByFTE.
''' </summary>
<Serializable()> Public Class StateData
    Implements ICloneable
    Public Name As String
    Public nrec_base As Integer
    Public PersonalIncome, DisposableIncome, TotFedExp, TotSLEExp As Double
    Public PCE_Table As Vector

    Public Employment_base, Employment_base_flag, Employment_ImpGov, Employment_ImpGov_flag, Employment_FedState_Gov, Employment_FedState_Gov_flag, Employment_TotalGov, Employment_TotalGov_flag As Vector
    Public EC_base, EC_base_flag, EC_ImpGov, EC_ImpGov_flag, EC_FedState_Gov, EC_FedState_Gov_flag, EC_TotalGov, EC_TotalGov_flag As Vector
    Public T_base, T_base_flag, T_ImpGov, T_ImpGov_flag, T_FedState_Gov, T_FedState_Gov_flag, T_TotalGov, T_TotalGov_flag As Vector
    Public GOS_base, GOS_base_flag, GOS_ImpGov, GOS_ImpGov_flag, GOS_FedState_Gov, GOS_FedState_Gov_flag, GOS_TotalGov, GOS_TotalGov_flag As Vector
    Public GDP_base, GDP_base_flag, GDP_ImpGov, GDP_ImpGov_flag, GDP_FedState_Gov, GDP_FedState_Gov_flag, GDP_TotalGov, GDP_TotalGov_flag As Vector
    Public Employment_TotGovSUM, Employment_TotGovSUM_flag, EC_TotGovSUM, EC_TotGovSUM_flag, T_TotGovSUM, T_TotGovSUM_flag As Double
    Public GOS_TotGovSUM, GOS_TotGovSUM_flag, GDP_TotGovSUM, GDP_TotGovSUM_flag As Double

    ' The reader (String2Beadata) spells three of the fed-state vectors without "_Gov".
    Public Property Employment_FedState As Vector
        Get
            Return Employment_FedState_Gov
        End Get
        Set(value As Vector)
            Employment_FedState_Gov = value
        End Set
    End Property
    Public Property Employment_FedState_flag As Vector
        Get
            Return Employment_FedState_Gov_flag
        End Get
        Set(value As Vector)
            Employment_FedState_Gov_flag = value
        End Set
    End Property
    Public Property T_FedState As Vector
        Get
            Return T_FedState_Gov
        End Get
        Set(value As Vector)
            T_FedState_Gov = value
        End Set
    End Property
    Public Property T_FedState_flag As Vector
        Get
            Return T_FedState_Gov_flag
        End Get
        Set(value As Vector)
            T_FedState_Gov_flag = value
        End Set
    End Property
    Public Property GOS_FedState As Vector
        Get
            Return GOS_FedState_Gov
        End Get
        Set(value As Vector)
            GOS_FedState_Gov = value
        End Set
    End Property

    Public Sub New(ByVal _name As String, ByVal n As Integer)
        Name = _name
        nrec_base = n
        setEmptyState()
    End Sub

    ''' <summary>
    ''' Zeroes every value and flag, keeping the name and the base size.
    ''' </summary>
    Public Sub setEmptyState()
        Dim n As Integer = nrec_base
        Employment_base = New Vector(n) : Employment_base_flag = New Vector(n) : Employment_ImpGov = New Vector(4) : Employment_ImpGov_flag = New Vector(4)
        EC_base = New Vector(n) : EC_base_flag = New Vector(n) : EC_ImpGov = New Vector(4) : EC_ImpGov_flag = New Vector(4)
        T_base = New Vector(n) : T_base_flag = New Vector(n) : T_ImpGov = New Vector(4) : T_ImpGov_flag = New Vector(4)
        GOS_base = New Vector(n) : GOS_base_flag = New Vector(n) : GOS_ImpGov = New Vector(4) : GOS_ImpGov_flag = New Vector(4)
        GDP_base = New Vector(n) : GDP_base_flag = New Vector(n) : GDP_ImpGov = New Vector(4) : GDP_ImpGov_flag = New Vector(4)
        Employment_TotGovSUM = 0 : EC_TotGovSUM = 0 : T_TotGovSUM = 0 : GOS_TotGovSUM = 0 : GDP_TotGovSUM = 0
        Employment_TotGovSUM_flag = 0 : EC_TotGovSUM_flag = 0 : T_TotGovSUM_flag = 0 : GOS_TotGovSUM_flag = 0 : GDP_TotGovSUM_flag = 0
        PersonalIncome = 0 : DisposableIncome = 0 : TotFedExp = 0 : TotSLEExp = 0
        If PCE_Table Is Nothing Then PCE_Table = New Vector(0) Else PCE_Table = New Vector(PCE_Table.Count)
        StateSetup(Nothing)
    End Sub

    ''' <summary>
    ''' Derives the fed-state pairs (imputed 0+1 and 2+3, as NatTables folds them) and the total
    ''' government figure (the sum of the four) from the imputed government values. The flags of
    ''' a pair or total are those of the first of its members. The FTE ratios are not needed here:
    ''' employment stays in jobs until scaleEmploymentByFTE.
    ''' </summary>
    Public Sub StateSetup(ByRef fte As FTE_RATIO_CLASS)
        Employment_FedState_Gov = pairs(Employment_ImpGov) : Employment_FedState_Gov_flag = firsts(Employment_ImpGov_flag)
        EC_FedState_Gov = pairs(EC_ImpGov) : EC_FedState_Gov_flag = firsts(EC_ImpGov_flag)
        T_FedState_Gov = pairs(T_ImpGov) : T_FedState_Gov_flag = firsts(T_ImpGov_flag)
        GOS_FedState_Gov = pairs(GOS_ImpGov) : GOS_FedState_Gov_flag = firsts(GOS_ImpGov_flag)
        GDP_FedState_Gov = pairs(GDP_ImpGov) : GDP_FedState_Gov_flag = firsts(GDP_ImpGov_flag)
        Employment_TotGovSUM = Vector.sum(Employment_ImpGov) : EC_TotGovSUM = Vector.sum(EC_ImpGov)
        T_TotGovSUM = Vector.sum(T_ImpGov) : GOS_TotGovSUM = Vector.sum(GOS_ImpGov) : GDP_TotGovSUM = Vector.sum(GDP_ImpGov)
        Employment_TotalGov = New Vector({Employment_TotGovSUM}) : Employment_TotalGov_flag = New Vector({Employment_TotGovSUM_flag})
        EC_TotalGov = New Vector({EC_TotGovSUM}) : EC_TotalGov_flag = New Vector({EC_TotGovSUM_flag})
        T_TotalGov = New Vector({T_TotGovSUM}) : T_TotalGov_flag = New Vector({T_TotGovSUM_flag})
        GOS_TotalGov = New Vector({GOS_TotGovSUM}) : GOS_TotalGov_flag = New Vector({GOS_TotGovSUM_flag})
        GDP_TotalGov = New Vector({GDP_TotGovSUM}) : GDP_TotalGov_flag = New Vector({GDP_TotGovSUM_flag})
    End Sub
    Private Shared Function pairs(ByVal v As Vector) As Vector
        Return New Vector({v(0) + v(1), v(2) + v(3)})
    End Function
    Private Shared Function firsts(ByVal v As Vector) As Vector
        Return New Vector({v(0), v(2)})
    End Function

    ' The n + 4 imputed layout: base industries, then the four government industries.
    Private Shared Function joined(ByVal b As Vector, ByVal g As Vector) As Vector
        Dim v As Vector = Vector.ReDimPreserve(b, b.Count + g.Count)
        For k As Integer = 0 To g.Count - 1
            v(b.Count + k) = g(k)
        Next
        Return v
    End Function
    Private Sub split(ByVal v As Vector, ByVal b As Vector, ByVal g As Vector)
        For k As Integer = 0 To v.Count - 1
            setAT(b, g, k, v(k))
        Next
        StateSetup(Nothing)
    End Sub
    Private Sub setAT(ByVal b As Vector, ByVal g As Vector, ByVal k As Integer, ByVal d As Double)
        If k < b.Count Then b(k) = d Else g(k - b.Count) = d
    End Sub

    Public Function getEmployment() As Vector
        Return joined(Employment_base, Employment_ImpGov)
    End Function
    Public Function getEC() As Vector
        Return joined(EC_base, EC_ImpGov)
    End Function
    Public Function getGOS() As Vector
        Return joined(GOS_base, GOS_ImpGov)
    End Function
    Public Function getT() As Vector
        Return joined(T_base, T_ImpGov)
    End Function
    Public Function getGDP() As Vector
        Return joined(GDP_base, GDP_ImpGov)
    End Function
    ''' <summary>
    ''' A copy: writing into it changes nothing until setGDP_AT stores the value.
    ''' </summary>
    Public ReadOnly Property GDP_imputed As Vector
        Get
            Return getGDP()
        End Get
    End Property

    Public Sub setEmployment(ByVal v As Vector)
        split(v, Employment_base, Employment_ImpGov)
    End Sub
    Public Sub setEC(ByVal v As Vector)
        split(v, EC_base, EC_ImpGov)
    End Sub
    Public Sub setGOS(ByVal v As Vector)
        split(v, GOS_base, GOS_ImpGov)
    End Sub
    Public Sub setT(ByVal v As Vector)
        split(v, T_base, T_ImpGov)
    End Sub
    Public Sub setGDP(ByVal v As Vector)
        split(v, GDP_base, GDP_ImpGov)
    End Sub
    Public Sub setEmployment_AT(ByVal k As Integer, ByVal d As Double)
        setAT(Employment_base, Employment_ImpGov, k, d) : StateSetup(Nothing)
    End Sub
    Public Sub setEC_AT(ByVal k As Integer, ByVal d As Double)
        setAT(EC_base, EC_ImpGov, k, d) : StateSetup(Nothing)
    End Sub
    Public Sub setGOS_AT(ByVal k As Integer, ByVal d As Double)
        setAT(GOS_base, GOS_ImpGov, k, d) : StateSetup(Nothing)
    End Sub
    Public Sub setT_AT(ByVal k As Integer, ByVal d As Double)
        setAT(T_base, T_ImpGov, k, d) : StateSetup(Nothing)
    End Sub
    Public Sub setGDP_AT(ByVal k As Integer, ByVal d As Double)
        setAT(GDP_base, GDP_ImpGov, k, d) : StateSetup(Nothing)
    End Sub

    ''' <summary>
    ''' Adds another state's values to this one, so a region is the sum of its states.
    ''' </summary>
    Public Sub addState(ByVal s As StateData)
        For Each p In {({Employment_base, s.Employment_base}), ({Employment_ImpGov, s.Employment_ImpGov}), ({EC_base, s.EC_base}), ({EC_ImpGov, s.EC_ImpGov}),
                       ({T_base, s.T_base}), ({T_ImpGov, s.T_ImpGov}), ({GOS_base, s.GOS_base}), ({GOS_ImpGov, s.GOS_ImpGov}),
                       ({GDP_base, s.GDP_base}), ({GDP_ImpGov, s.GDP_ImpGov})}
            p(0).Add(p(1))
        Next
        If PCE_Table.Count = 0 Then PCE_Table = New Vector(s.PCE_Table.Count)
        PCE_Table.Add(s.PCE_Table)
        PersonalIncome += s.PersonalIncome : DisposableIncome += s.DisposableIncome
        TotFedExp += s.TotFedExp : TotSLEExp += s.TotSLEExp
        StateSetup(Nothing)
    End Sub

    ''' <summary>
    ''' Turns employment from jobs into full-time equivalents with the imputed jobs-to-FTE ratios.
    ''' </summary>
    Public Sub scaleEmploymentByFTE(ByRef fte As FTE_RATIO_CLASS)
        setEmployment(getEmployment() * fte.jobs2fte_ratio_imputed)
    End Sub

    ''' <summary>
    ''' Sums the base industries into the groups of AggInd (group numbers from 0; the government
    ''' industries keep their own four values). PCE follows the commodity groups of AggComm.
    ''' </summary>
    Public Sub Aggregate(ByVal AggInd As Integer(), ByVal AggComm As Integer(), ByVal N_IND_BASE As Integer, ByRef fte As FTE_RATIO_CLASS)
        Employment_base = BEAData.AggVector(Employment_base, AggInd, N_IND_BASE) : Employment_base_flag = BEAData.AggVector(Employment_base_flag, AggInd, N_IND_BASE)
        EC_base = BEAData.AggVector(EC_base, AggInd, N_IND_BASE) : EC_base_flag = BEAData.AggVector(EC_base_flag, AggInd, N_IND_BASE)
        T_base = BEAData.AggVector(T_base, AggInd, N_IND_BASE) : T_base_flag = BEAData.AggVector(T_base_flag, AggInd, N_IND_BASE)
        GOS_base = BEAData.AggVector(GOS_base, AggInd, N_IND_BASE) : GOS_base_flag = BEAData.AggVector(GOS_base_flag, AggInd, N_IND_BASE)
        GDP_base = BEAData.AggVector(GDP_base, AggInd, N_IND_BASE) : GDP_base_flag = BEAData.AggVector(GDP_base_flag, AggInd, N_IND_BASE)
        PCE_Table = BEAData.AggVector(PCE_Table, AggComm, N_IND_BASE + 6)
        nrec_base = N_IND_BASE
        StateSetup(fte)
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim s As StateData = MemberwiseClone()
        s.setEmptyState()
        s.addState(Me)
        s.Employment_base_flag = Employment_base_flag.Clone : s.EC_base_flag = EC_base_flag.Clone : s.T_base_flag = T_base_flag.Clone
        s.GOS_base_flag = GOS_base_flag.Clone : s.GDP_base_flag = GDP_base_flag.Clone
        s.Employment_ImpGov_flag = Employment_ImpGov_flag.Clone : s.EC_ImpGov_flag = EC_ImpGov_flag.Clone : s.T_ImpGov_flag = T_ImpGov_flag.Clone
        s.GOS_ImpGov_flag = GOS_ImpGov_flag.Clone : s.GDP_ImpGov_flag = GDP_ImpGov_flag.Clone
        s.Employment_TotGovSUM_flag = Employment_TotGovSUM_flag : s.EC_TotGovSUM_flag = EC_TotGovSUM_flag : s.T_TotGovSUM_flag = T_TotGovSUM_flag
        s.GOS_TotGovSUM_flag = GOS_TotGovSUM_flag : s.GDP_TotGovSUM_flag = GDP_TotGovSUM_flag
        s.StateSetup(Nothing)
        Return s
    End Function
End Class
