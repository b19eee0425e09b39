' Keeps a set of named StateData entries in three parallel places: the public States array, a
' private name list, and the StateDt list. The constructor or addState fills them, GetState and
' replaceState find an entry by its Name, Clone copies each entry through its own Clone, and
' Aggregate hands the same arguments to every entry in turn.
Option Explicit On

<Serializable()>
Public Class RegionalData
    Implements ICloneable
    Public States() As String
    Private stnames As New ArrayList
    Public StateDt As New List(Of StateData)
    Private isize As Integer = 0
    Public Sub New(ByVal _states() As String, ByVal arrsize As Integer)
        isize = 0
        States = _states
        isize = arrsize
        For Each st As String In States
            Dim sdata As New StateData(st, arrsize)
            stnames.Add(st)
            StateDt.Add(sdata)
        Next
    End Sub
    Public Sub New()
        isize = 0
    End Sub

    Public Sub addState(ByVal sname As String, ByRef sstate As StateData)
        stnames.Add(sname)
        StateDt.Add(sstate)
        ' States is rebuilt from the name list after each add, so its order and count match
        ' StateDt.
        States = stnames.ToArray(GetType(System.String))
    End Sub
    Public Function GetState(ByRef stname As String) As StateData
        ' Returns the last entry whose Name matches; with no match it returns the first entry, and
        ' an empty StateDt throws here.
        Dim s1d As StateData = StateDt(0)
        For Each s1 As StateData In StateDt
            If s1.Name.Equals(stname) Then
                s1d = s1
            End If
        Next
        Return s1d
    End Function

    Public Sub replaceState(ByVal stname, ByRef sts)
        ' Removes only the last matching entry and appends the replacement at the end, so the
        ' entry's position changes; without a match nothing changes.
        Dim bolget As Boolean = False
        Dim s1 As StateData
        For Each s2 As StateData In StateDt
            If s2.Name.Equals(stname) Then
                bolget = True
                s1 = s2
            End If
        Next
        If bolget = True Then
            StateDt.Remove(s1)
            StateDt.Add(sts)
        End If
    End Sub
    Function Clone() As Object Implements ICloneable.Clone
        Dim myClone As New RegionalData
        ' The names array is shared with the original, while each region's data is taken through
        ' its own Clone. The name list that addState extends is filled too.
        myClone.States = Me.States
        myClone.isize = Me.isize
        For Each stt As String In States
            myClone.stnames.Add(stt)
            Dim stdt As New StateData(stt, myClone.isize)
            ' Each name goes through GetState, so duplicate names all receive a clone of the last
            ' matching entry.
            stdt = GetState(stt).Clone
            myClone.StateDt.Add(stdt)
        Next
        Return myClone
    End Function
    Public Function getNumberOfStates() As Integer
        Return StateDt.Count
    End Function
    Public Function getStatesNames() As String()
        Return States
    End Function

    Public Sub Aggregate(ByVal AggInd As Integer(), ByVal AggComm As Integer(), ByVal N_IND_BASE As Integer, ByRef fte_bis As FTE_RATIO_CLASS)
        For Each stdata As StateData In StateDt
            stdata.Aggregate(AggInd, AggComm, N_IND_BASE, fte_bis)
        Next
    End Sub
End Class
