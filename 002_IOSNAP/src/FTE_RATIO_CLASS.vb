' Holds jobs-to-FTE ratio vectors at three government aggregation levels (imputed, fed/state,
' total government) and hands out the one matching the current level. setupFTE derives the
' fed/state and total-government vectors from an imputed vector whose last four entries are
' government sectors, weighting each sector by its employment. Aggregate rebuilds all three from
' FTE and job employment vectors. getFTE_RATIO picks a vector through GenDataStatus.getAggLevel,
' which reads a Shared field, so every instance sees the same level.
Option Strict Off

Imports Matrix_Lib

<Serializable()> Public Class FTE_RATIO_CLASS
    Implements ICloneable
    ''' <summary>
    ''' Lengths after setupFTE or Aggregate: imputed n, fed/state n-2, total government n-3, where
    ''' the last four imputed entries are the government sectors.
    ''' </summary>
    Public jobs2fte_ratio_imputed As Vector
    Public jobs2fte_ratio_fedstate As Vector
    Public jobs2fte_ratio_totalgov As Vector
    Public GovAggLevel As New GenDataStatus
    ''' <summary>
    ''' Builds a new vector of element-wise reciprocals (FTE per job); the stored ratio vector is
    ''' left unchanged. The two properties below do the same for their vectors.
    ''' </summary>
    Public ReadOnly Property fte2jobs_ratio_imputed As Vector
        Get
            Dim v1 As Vector
            v1 = New Vector(Me.jobs2fte_ratio_imputed.Count)
            Dim i As Integer
            For i = 0 To jobs2fte_ratio_imputed.Count - 1
                v1(i) = 1 / jobs2fte_ratio_imputed(i)
            Next
            Return v1
        End Get
    End Property
    Public ReadOnly Property fte2jobs_ratio_fedstate As Vector
        Get
            Dim v1 As Vector
            v1 = New Vector(Me.jobs2fte_ratio_fedstate.Count)
            Dim i As Integer
            For i = 0 To jobs2fte_ratio_fedstate.Count - 1
                v1(i) = 1 / jobs2fte_ratio_fedstate(i)
            Next
            Return v1
        End Get
    End Property
    Public ReadOnly Property fte2jobs_ratio_totalgov As Vector
        Get
            Dim v1 As Vector
            v1 = New Vector(Me.jobs2fte_ratio_totalgov.Count)
            Dim i As Integer
            For i = 0 To jobs2fte_ratio_totalgov.Count - 1
                v1(i) = 1 / jobs2fte_ratio_totalgov(i)
            Next
            Return v1
        End Get
    End Property
    ''' <summary>
    ''' Set up the FTE_RATIO_CLASS FOR VARIOUS DATA TYPE 
    '''     jobs2fte_ratio_imputed
    '''     jobs2fte_ratio_fedstate
    '''     jobs2fte_ratio_totalgov
    ''' </summary>
    Public Sub setupFTE(ByRef fte_imp As Vector, ByRef emp_imp As Vector)
        Dim n As Integer = 0
        n = fte_imp.Count
        ' Stores the caller's vector itself, not a copy.
        Me.jobs2fte_ratio_imputed = fte_imp
        Me.jobs2fte_ratio_totalgov = New Vector(n - 3)
        Me.jobs2fte_ratio_fedstate = New Vector(n - 2)
        Dim i As Integer
        ' Index n-4 is copied here but overwritten below, so only the first n-4 entries survive
        ' unchanged.
        For i = 0 To n - 4     'going to replace last four elements with fed/state and total government data
            Me.jobs2fte_ratio_totalgov(i) = fte_imp(i)
            Me.jobs2fte_ratio_fedstate(i) = fte_imp(i)
        Next
        Dim TotalGovEmp As Double = 0
        Dim FedLocEmp As Double
        Dim StateEmp As Double
        ' Denominator for the employment-weighted average of the four government ratios.
        TotalGovEmp = (emp_imp(n - 4) + emp_imp(n - 3) + emp_imp(n - 2) + emp_imp(n - 1))
        ' Each product is a ratio times its employment; summing these and dividing by summed
        ' employment gives a weighted average.
        FedLocEmp = fte_imp(n - 4) * emp_imp(n - 4)
        StateEmp = fte_imp(n - 3) * emp_imp(n - 3)
        Dim FedEmp As Double = fte_imp(n - 2) * emp_imp(n - 2)
        Dim LocEmp As Double = fte_imp(n - 1) * emp_imp(n - 1)
        ' Example: ratios 1.0, 1.2, 1.1, 0.9 with employment 10, 30, 20, 40 give (10+36+22+36)/100
        ' = 1.04.
        Me.jobs2fte_ratio_totalgov(n - 4) = (LocEmp + FedEmp + StateEmp + FedLocEmp) / TotalGovEmp
        Dim FedLocWtdEmp As Double = 0
        Dim StateWtdEmp As Double = 0
        FedLocWtdEmp = emp_imp(n - 4) + emp_imp(n - 3)
        StateWtdEmp = emp_imp(n - 2) + emp_imp(n - 1)
        ' Entry n-4 pools the first two government entries and entry n-3 pools the last two; with
        ' the example above, (10+36)/40 = 1.15 and (22+36)/60 ≈ 0.967.
        Me.jobs2fte_ratio_fedstate(n - 4) = (FedLocEmp + StateEmp) / FedLocWtdEmp
        Me.jobs2fte_ratio_fedstate(n - 3) = (LocEmp + FedEmp) / StateWtdEmp

    End Sub
    ''' <summary>
    ''' Returns the stored vector, not a copy; any level outside the three falls back to the imputed
    ''' vector.
    ''' </summary>
    Public Function getFTE_RATIO() As Vector
        Dim fte_ratio As Vector
        Select Case Me.GovAggLevel.getAggLevel()
            Case GenDataStatus.dataStatusType.FedStateLocal
                fte_ratio = Me.jobs2fte_ratio_fedstate
            Case GenDataStatus.dataStatusType.TotalGovernment
                fte_ratio = Me.jobs2fte_ratio_totalgov
            Case GenDataStatus.dataStatusType.ImputedGov
                fte_ratio = Me.jobs2fte_ratio_imputed
            Case Else
                fte_ratio = Me.jobs2fte_ratio_imputed
        End Select
        Return fte_ratio
    End Function
    ''' <summary>
    ''' Copies each ratio vector through Vector.Clone; the new GenDataStatus still reports the same
    ''' level because that level is Shared.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim x As New FTE_RATIO_CLASS
        With x
            .jobs2fte_ratio_imputed = Me.jobs2fte_ratio_imputed.Clone
            .jobs2fte_ratio_fedstate = Me.jobs2fte_ratio_fedstate.Clone
            .jobs2fte_ratio_totalgov = Me.jobs2fte_ratio_totalgov.Clone
            .GovAggLevel = Me.GovAggLevel.Clone
        End With
        Return x
    End Function
    'ONLY USE THE GOVERNMENT SECTORS FTE AND EMP
    Public Sub Aggregate(ByVal AggInd() As Integer, ByVal AggComm() As Integer, ByVal N_IND As Integer, _
                         ByVal Emp_F As Vector, ByVal Emp_J As Vector, ByRef g As GenDataStatus)
        Dim N_GOV_IND As Integer = 0
        Dim i As Integer
        For i = 0 To AggInd.GetUpperBound(0)
            If AggInd(i) > N_GOV_IND Then
                N_GOV_IND = AggInd(i)
            End If
        Next
        ' A new GenDataStatus does not reset the level, since getAggLevel reads the Shared field
        ' set elsewhere.
        Me.GovAggLevel = New GenDataStatus
        Dim jobs2fte_ratio_imp As New Vector(1)
        Dim jobs2fte_ratio_fs As New Vector(1)
        Dim jobs2fte_ratio_tg As New Vector(1)
        ' Only the vector for the current level is filled with Emp_F / Emp_J; the others stay
        ' one-element placeholders.
        Select Case Me.GovAggLevel.getAggLevel()
            Case GenDataStatus.dataStatusType.FedStateLocal
                jobs2fte_ratio_fs = Emp_F / Emp_J

            Case GenDataStatus.dataStatusType.TotalGovernment
                jobs2fte_ratio_tg = Emp_F / Emp_J

            Case GenDataStatus.dataStatusType.ImputedGov
                jobs2fte_ratio_imp = Emp_F / Emp_J
            Case Else
                MsgBox("Code FTE 5787 - unknown government data aggregation method")
        End Select
        Select Case Me.GovAggLevel.getAggLevel()
            Case GenDataStatus.dataStatusType.FedStateLocal
                MsgBox("Agg code 6799 - Not Implemented")
            Case GenDataStatus.dataStatusType.TotalGovernment
                MsgBox("Agg code 6798 - Not Implemented")
            Case GenDataStatus.dataStatusType.ImputedGov
                ' Keeps every entry except the last four government entries, which are rebuilt per
                ' level below.
                Dim v1 As New Vector(jobs2fte_ratio_imp.Count - 4)
                Dim v2 As New Vector(4)
                Dim v3 As New Vector(2)
                Dim v4 As New Vector(1)
                Dim j As Integer
                For j = 0 To v1.Count - 1
                    v1(j) = jobs2fte_ratio_imp(j)
                Next
                Dim LastIndex As Integer = jobs2fte_ratio_imp.Count
                v2(3) = jobs2fte_ratio_imp(LastIndex - 1)
                v2(2) = jobs2fte_ratio_imp(LastIndex - 2)
                v2(1) = jobs2fte_ratio_imp(LastIndex - 3)
                v2(0) = jobs2fte_ratio_imp(LastIndex - 4)
                ' Pools by summing FTE and jobs before dividing: FTE 8, 12 over jobs 10, 10 gives
                ' 20/20 = 1.0, not the mean of 0.8 and 1.2 by accident of equal weights.
                v3(1) = (Emp_F(LastIndex - 1) + Emp_F(LastIndex - 2)) / (Emp_J(LastIndex - 1) + Emp_J(LastIndex - 2))
                v3(0) = (Emp_F(LastIndex - 3) + Emp_F(LastIndex - 4)) / (Emp_J(LastIndex - 3) + Emp_J(LastIndex - 4))
                ' One ratio for all four government entries combined, pooled the same way.
                v4(0) = (Emp_F(LastIndex - 1) + Emp_F(LastIndex - 2) + Emp_F(LastIndex - 3) + Emp_F(LastIndex - 4)) / (Emp_J(LastIndex - 1) + Emp_J(LastIndex - 2) + Emp_J(LastIndex - 3) + Emp_J(LastIndex - 4))
                ' Results match setupFTE's layout: imputed n, fed/state n-2, total government n-3
                ' entries.
                Me.jobs2fte_ratio_imputed = Append2Vectors(v1, v2)
                Me.jobs2fte_ratio_fedstate = Append2Vectors(v1, v3)
                Me.jobs2fte_ratio_totalgov = Append2Vectors(v1, v4)
            Case Else
                MsgBox("Code FTE 5787 - unknown government data aggregation method")
        End Select
    End Sub
    ''' <summary>
    ''' Returns a new vector one longer than v1 with the scalar placed last.
    ''' </summary>
    Private Function Append2Vectors(ByRef v1 As Vector, ByRef v2 As Double) As Vector
        Dim i As Integer
        Dim v3 As New Vector(v1.Count + 1)
        For i = 0 To v1.Count - 1
            v3(i) = v1(i)
        Next
        v3(v1.Count) = v2
        Return v3
    End Function
    ''' <summary>
    ''' Returns a new vector holding v1's entries followed by v2's; neither input is changed.
    ''' </summary>
    Private Function Append2Vectors(ByRef v1 As Vector, ByRef v2 As Vector) As Vector
        Dim i As Integer
        Dim v3 As New Vector(v1.Count + v2.Count)
        For i = 0 To v1.Count - 1
            v3(i) = v1(i)
        Next
        For i = 0 To v2.Count - 1
            v3(i + v1.Count) = v2(i)
        Next

        Return v3
    End Function

End Class
