' Lets the user group the industry sectors of a BEAData object into named aggregates and then
' applies that grouping to the data. Setting BEADat seeds identity maps and header copies; on
' load, LoadData turns them into one clsAgg per header and one clsSect per Agg65 entry, and the
' list boxes are filled according to each aggregate's count. The button handlers move sectors by
' re-pointing clsSect.agg and find everything by name. SetAgg then numbers the aggregates,
' rewrites the headers, the industry and commodity counts and the a vector, and calls
' BEADat.Aggregate. Schemes are saved as tagged lines through BinaryFormatter and read back by
' LoadButton_Click and ProcessingAggregationLoad, while LoadAgg reads a separate tab-separated
' format.
Option Compare Text
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Public Class frmAgg
    ''' <summary>
    ''' Backing field for BEADat; its setter seeds every map and header array the form uses, so it
    ''' must be assigned before the form loads.
    ''' </summary>
    Private _BEAdat As BEAData

#Region "Private classes"

    'This is a sector
    ' it bears a reference to the aggregate that is its parent
    Private Class clsSect
        ''' <summary>
        ''' Parent aggregate; sectors are grouped only by which clsAgg object this points at, and
        ''' SetAgg reads the parent's index to build Agg65.
        ''' </summary>
        Public agg As clsAgg
        Public Name As String                  'name of this sector
        ''' <summary>
        ''' Filled from a saved scheme and written back on save; LoadData never sets it.
        ''' </summary>
        Public Abbrev As String
        Public isGov As Boolean = False        'true if this is a Government sector
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Used by ProcessingAggregationLoad once all four saved fields of a sector have been read.
        ''' </summary>
        Public Sub New(ByVal tn As String, ByVal tg As Boolean, ByVal tagg As clsAgg, tabbrev As String)
            Name = tn
            isGov = tg
            agg = tagg
            Abbrev = tabbrev
        End Sub
    End Class
    'this is an aggregate 
    ' it bears just its name and a reference to increment as more sectors
    ' choose it as their parent
    Private Class clsAgg
        Public Name As String = ""             'name of this aggregate
        ''' <summary>
        ''' Acts as a visibility switch: aggregates with a count of at least 2 are listed in lbAggs,
        ''' and sectors whose parent has a count below 2 are listed in lbMaster. Only LoadData
        ''' increments it; aggregates made by the editing handlers start at 0, except those from
        ''' cmdAddAgg, which start at 2.
        ''' </summary>
        Public count As Integer = 0            'number of sectors that have this aggregate as a parent
        ''' <summary>
        ''' Stays -1 until SetAgg assigns the next free aggregate number; only aggregates with an
        ''' index reach the new header list.
        ''' </summary>
        Public index As Integer = -1           ' index to the aggregate
        ''' <summary>
        ''' Set to "AA" by LoadData and to the new name by cmdEditAgg.
        ''' </summary>
        Public Abbrev As String = ""             'nearest equivalent in a larger aggregation scheme
        Public isGov As Boolean = False        'true if this is a Government sector

        Public Sub New()
        End Sub
        Public Sub New(ByVal _name As String, ByVal _Abbrev As String, ByVal _isGov As Boolean)
            Name = _name
            Abbrev = _Abbrev
            isGov = _isGov
        End Sub
        ''' <summary>
        ''' Used when rebuilding aggregates from a saved scheme, so index and count come back
        ''' exactly as they were written.
        ''' </summary>
        Public Sub New(ByVal _name As String, ByVal _isGov As Boolean, ByVal _ind As Integer, ByVal _cnt As Integer, ByVal _Abbrev As String)
            Name = _name
            Abbrev = _Abbrev
            isGov = _isGov
            count = _cnt
            index = _ind

        End Sub
    End Class
    'aggregation files hold a single string, so no other type may be read from them
    Private Class StringOnlyBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        ''' <summary>
        ''' Every call throws, so deserializing fails on any record that needs a type resolved
        ''' through the binder; LoadButton_Click expects the stream to hold one string.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in aggregation file: " & typeName)
        End Function
    End Class
#End Region
    Public Property BEADat() As BEAData
        Get
            Return _BEAdat
        End Get
        Set(value As BEAData)
            _BEAdat = value
            ' get the headers
            ReDim Agg65(_BEAdat.NTables.hdrInd.GetUpperBound(0))
            ' Agg67 gets two more slots than Agg65, one for each of the two extra commodity
            ' headers that have no industry counterpart.
            ReDim Agg67(Agg65.GetUpperBound(0) + 2)
            Dim j As Integer
            For j = 0 To Agg65.GetUpperBound(0)
                Agg65(j) = j
                Agg67(j) = j
            Next
            ' When the loop ends, j is one past Agg65's upper bound, so with 5 headers Agg65 is
            ' {0,1,2,3,4} and Agg67 ends {...,4,5,6}; both start as identity maps.
            Agg67(j) = j
            Agg67(j + 1) = j + 1
            ' Copies are kept so that edits on the form leave the data's own header arrays alone
            ' until SetAgg writes new ones.
            hdrInd = _BEAdat.NTables.hdrInd.Clone
            hdrComm = _BEAdat.hdrComm.Clone

        End Set
    End Property
    ''' <summary>
    ''' Maps each original industry position to its aggregate position; LoadData builds sectors from
    ''' it and SetAgg rewrites it in place.
    ''' </summary>
    Public Agg65() As Integer
    ''' <summary>
    ''' Agg65 extended by two trailing commodity positions placed past the highest aggregate; passed
    ''' together with Agg65 to BEADat.Aggregate.
    ''' </summary>
    Public Agg67() As Integer
    Public hdrInd() As String
    Public hdrComm() As String
    ''' <summary>
    ''' Filled only by LoadAgg from its hdrIndAbbr line.
    ''' </summary>
    Public hdrIndAbbr() As String
    Public hdrCommAbbr() As String
    '    'the following are things that have to be set - these can be set in one of the 
    '    ' remaining two subs
    Private Sub frmAgg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' LoadData reads hdrInd and Agg65, which the BEADat setter, or LoadAgg, must already have
        ' filled.
        LoadData()
        PopulateForm()
    End Sub

    ''' <summary>
    ''' One entry per aggregate, including the single-sector ones each sector starts with; the list
    ''' boxes and SetAgg are built from it.
    ''' </summary>
    Private ClsAggs As List(Of clsAgg)
    ''' <summary>
    ''' One entry per sector, in the order created or loaded; SetAgg relies on that order when it
    ''' writes Agg65 by position.
    ''' </summary>
    Private ClsSects As List(Of clsSect)
    Private Sub LoadDataAfterAggLoad()
        For i As Integer = 0 To hdrInd.Length - 1
            Dim gov As Boolean = False
            If i > hdrInd.Length - 1 - 4 Then gov = True

        Next
    End Sub


    Private Sub LoadData()
        ClsAggs = New List(Of clsAgg)
        ClsSects = New List(Of clsSect)
        ' One aggregate per header, named after it; the last four positions are flagged as
        ' government. With 10 headers the test is i > 5, so positions 6 to 9 qualify.
        For i As Integer = 0 To hdrInd.Length - 1
            Dim gov As Boolean = False
            If i > hdrInd.Length - 1 - 4 Then gov = True
            ClsAggs.Add(New clsAgg(hdrInd(i), "AA", gov))
        Next
        'load initial sector lists into clsSects
        Dim CS As clsSect
        For i As Integer = 0 To Agg65.GetUpperBound(0)
            CS = New clsSect
            'this is a sector that points to an aggregate
            CS.agg = ClsAggs(Agg65(i))
            ClsSects.Add(CS)
            CS.agg.count += 1
            ' The name comes from the data's own headers, not from the form's hdrInd copy.
            CS.Name = BEADat.NTables.hdrInd(i)
            ' Same last-four rule as for the aggregates, here measured on Agg65.
            If i > Agg65.Length - 1 - 4 Then
                CS.isGov = True
            Else
                CS.isGov = False
            End If
        Next
    End Sub

    '    'subs/functions initiate the components of the original form and populate it
    Private Sub PopulateForm()
        ' Aggregates are listed first; both lists follow the count rule described on clsAgg.count.
        PopulateAggregates()
        PopulateMaster()

    End Sub
    Private Sub PopulateAggregates()
        ' The member list is cleared too, since any selection is lost when lbAggs is rebuilt.
        Me.lbSectInAgg.Items.Clear()
        Me.lbAggs.Items.Clear()
        For Each ca As clsAgg In ClsAggs
            If ca.count >= 2 Then Me.lbAggs.Items.Add(ca.Name)
        Next
    End Sub
    Private Sub PopulateMaster()
        Dim whole = ClsSects
        Me.lbMaster.Items.Clear()
        ClsSects = whole
        For Each cs As clsSect In ClsSects
            ' Only sectors not yet inside a listed aggregate remain available to pick.
            If cs.agg.count < 2 Then
                Me.lbMaster.Items.Add(cs.Name)
            End If
        Next
    End Sub

    'Click adds the selected sector from master to 
    Private Sub cmdAddSect_Click(sender As Object, e As EventArgs) Handles cmdAddSect.Click
        ' Moves the selected master sector into the selected aggregate; both are found by name, so
        ' a duplicate name resolves to the first match.
        If Me.lbAggs.SelectedItem Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(Me.lbMaster.SelectedItem) Then
            'nothing selected
        Else
            For Each ca As clsAgg In ClsAggs
                If ca.Name.Equals(Me.lbAggs.SelectedItem.ToString) Then
                    For Each cs As clsSect In ClsSects
                        If cs.Name.Equals(Me.lbMaster.SelectedItem.ToString) And cs.isGov = False Then
                            ' The sector's old parent is dropped from ClsAggs; for a sector still
                            ' in lbMaster that is its single-sector aggregate. Government sectors
                            ' are never moved.
                            ClsAggs.Remove(cs.agg)
                            cs.agg = ca
                            ' The aggregate's count is left as it is; lbMaster is updated directly
                            ' rather than rebuilt.
                            Me.lbSectInAgg.Items.Add(cs.Name)
                            Me.lbMaster.Items.Remove(cs.Name)
                            Exit For
                        End If
                    Next cs
                    ' Leaving the outer loop at once matters, because ClsAggs was changed during
                    ' its own enumeration.
                    Exit For
                End If
            Next ca
        End If

    End Sub
    Private Sub cmdEditAgg_Click(sender As Object, e As EventArgs) Handles cmdEditAgg.Click

        If String.IsNullOrEmpty(Me.lbAggs.SelectedItem) Then
            'nothing selected
        Else
            ' InputBox returns an empty string on Cancel, so the length test below also covers
            ' cancelling.
            Dim s As String = InputBox("Enter new Selected Aggregate Name", "Aggregate Title", Me.lbAggs.SelectedItem.ToString)
            If s.Length > 0 Then
                For Each ca As clsAgg In ClsAggs
                    If ca.Name.Equals(Me.lbAggs.SelectedItem.ToString) Then
                        ' Renaming the object keeps every member sector attached, since each holds
                        ' a reference to it; lbAggs_SelectedIndexChanged then finds them under the
                        ' new name. Abbrev is overwritten with the name as well.
                        ca.Name = s
                        ca.Abbrev = s
                        Exit For
                    End If
                Next
                ' The list entry is replaced in place, so the item keeps its position and stays
                ' selected.
                Dim j As Integer = lbAggs.SelectedIndex
                Me.lbAggs.Items.RemoveAt(j)
                Me.lbAggs.Items.Insert(j, s)
                Me.lbAggs.SelectedIndex = j
            End If
        End If
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Closes without calling SetAgg, so no change reaches BEADat.
        Me.Close()
        Me.Dispose()
    End Sub
    Private Sub lbAggs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbAggs.SelectedIndexChanged
        ' The member list is rebuilt from scratch by comparing each sector's parent name with the
        ' selected entry.
        Me.lbSectInAgg.Items.Clear()
        If Me.lbAggs.SelectedItem Is Nothing Then Exit Sub
        For Each cs As clsSect In ClsSects
            If cs.agg.Name.Equals(Me.lbAggs.SelectedItem.ToString) Then
                Me.lbSectInAgg.Items.Add(cs.Name)
            End If
        Next
    End Sub
    Private Sub cmdRemAgg_Click(sender As Object, e As EventArgs) Handles cmdRemAgg.Click
        Dim ca As clsAgg
        If String.IsNullOrEmpty(Me.lbAggs.SelectedItem) Then
            'nothing selected
        Else
            ' Every member gets a fresh aggregate named after itself, with count 0 and index -1,
            ' so PopulateMaster puts it back in lbMaster.
            For Each cs As clsSect In ClsSects
                If cs.agg.Name.Equals(Me.lbAggs.SelectedItem.ToString) Then
                    ca = New clsAgg
                    ca.Name = cs.Name
                    ca.Abbrev = cs.Abbrev
                    cs.agg = ca
                    ClsAggs.Add(ca)
                End If
            Next
            ' Only the first aggregate with the selected name is removed; Exit For also ends the
            ' enumeration right after ClsAggs changes.
            For Each _ca In ClsAggs
                If _ca.Name.Equals(Me.lbAggs.SelectedItem.ToString) Then
                    ClsAggs.Remove(_ca)
                    Exit For
                End If

            Next
            ' The lists are rebuilt from ClsAggs and ClsSects rather than adjusted item by item.
            PopulateForm()
            Me.lbAggs.Items.Remove(Me.lbAggs.SelectedItem)
            Me.lbSectInAgg.Items.Clear()
        End If
    End Sub
    Private Sub cmdAddAgg_Click(sender As Object, e As EventArgs) Handles cmdAddAgg.Click
        ' A count of 2 makes the new, still empty aggregate show in lbAggs and keeps any sector
        ' later moved into it out of lbMaster.
        Dim s As String = InputBox("Enter Aggregate Sector Name", "Aggregate Title", "")
        If s.Length > 0 Then
            Me.lbAggs.Items.Add(s)
            Dim ca As New clsAgg
            ca.count = 2
            ca.Name = s
            ClsAggs.Add(ca)
        End If
        ' Selecting it raises lbAggs_SelectedIndexChanged, which clears lbSectInAgg for the empty
        ' aggregate.
        Me.lbAggs.SelectedItem = s
    End Sub
    Private Sub cmdRemSect_Click(sender As Object, e As EventArgs) Handles cmdRemSect.Click

        If Me.lbSectInAgg.Items.Count <= 0 Then Exit Sub
        If String.IsNullOrEmpty(Me.lbSectInAgg.SelectedItem) Then
            'nothing selected
        Else
            If ClsSects.Count > 0 Then
                For Each cs As clsSect In ClsSects
                    ' Every sector with that name gets a new single aggregate with count 0, which
                    ' returns it to lbMaster; its former aggregate keeps its place in ClsAggs.
                    If cs.Name.Equals(Me.lbSectInAgg.SelectedItem.ToString) Then
                        Dim ca As New clsAgg
                        ca.Name = cs.Name
                        cs.agg = ca
                        ClsAggs.Add(ca)
                    End If
                Next
                Me.lbSectInAgg.Items.Remove(Me.lbSectInAgg.SelectedItem)
                PopulateMaster()
            End If
        End If
    End Sub

    Private Sub cmdSet_Click(sender As Object, e As EventArgs) Handles cmdSet.Click
        ' SetAgg writes the new scheme into BEADat before the summary is marked as aggregated and
        ' stamped with the current time.
        SetAgg()
        Me.Close()
        _BEAdat.worksum.dataaggregated = "Yes"
        _BEAdat.isEdited = True
        _BEAdat.worksum.DataTimeStamp = DateAndTime.Now.ToString
    End Sub

    Private Sub SetAgg()
        Dim hdr As String()
        Dim i As Integer
        ' This local names the same array as the field, so the writes below change Me.Agg65
        ' directly.
        Dim Agg65() As Integer = Me.Agg65
        ' for each of input sectors (originally)...
        Dim hdrCnt As Integer = 0
        i = 0
        Dim Agg67() As Integer
        For Each cs As clsSect In ClsSects
            'ok - is this a new aggregate? if so, add it.
            If cs.agg.index = -1 Then
                cs.agg.index = hdrCnt
                hdrCnt += 1
            End If
            Agg65(i) = cs.agg.index
            i += 1
        Next
        'load up the new hdrInd with updated list in this order
        ReDim hdr(hdrCnt - 1)
        ' Aggregates still at -1 are the parent of no sector and do not reach the header list.
        For Each cs As clsAgg In ClsAggs
            If cs.index > -1 Then
                hdr(cs.index) = cs.Name
            End If
        Next
        'now clone this and refresh as expanded aggegation
        Me.Agg65 = Agg65
        BEADat.NTables.hdrInd = hdr
        ' The commodity headers are the new industry headers plus the last two old commodity
        ' headers in their original order: with hdr {A, X} this gives {A, X, old second-last, old
        ' last}.
        ReDim Preserve hdr(hdr.GetUpperBound(0) + 2)
        hdr(hdr.GetUpperBound(0)) = _BEAdat.hdrComm(_BEAdat.hdrComm.GetUpperBound(0))
        hdr(hdr.GetUpperBound(0) - 1) = _BEAdat.hdrComm(_BEAdat.hdrComm.GetUpperBound(0) - 1)
        BEADat.hdrComm = hdr
        ' Clone followed by ReDim Preserve gives an independent array two slots longer. With Agg65
        ' {0,1,1}, Max is 1 and Agg67 becomes {0,1,1,2,3}, which places the two extra commodity
        ' rows just past the last aggregate.
        Agg67 = Agg65.Clone
        ReDim Preserve Agg67(Agg65.GetUpperBound(0) + 2)
        ' also set up second aggregation scheme for final demand
        ' this is the aggregation by final demand vector
        Dim iMax As Integer = Max(Agg65)
        Agg67(Agg67.GetUpperBound(0)) = iMax + 2
        Agg67(Agg67.GetUpperBound(0) - 1) = iMax + 1

        ' set all of the variables in the overall object that help determine work
        Me.Agg67 = Agg67
        ' delta is the number of industries the grouping removed; going from 10 to 7 gives 3, and
        ' N_INDUSTRIES_BASE drops by the same 3.
        Dim delta As Integer = BEADat.N_INDUSTRIES - (BEADat.NTables.hdrInd.Length)
        BEADat.N_INDUSTRIES = BEADat.NTables.hdrInd.Length
        BEADat.N_COMMODITIES = BEADat.hdrComm.Length
        BEADat.N_INDUSTRIES_BASE -= delta

        'set the a vector to the aggregation values (decided to do here rather than as aggregation occured)
        i = 0

        Dim a As New Matrix_Lib.Vector(72)
        a = _BEAdat.a
        ' Each entry of a whose value is a position that moved takes the new position. With Agg67
        ' {0,1,1,2,3}, entries equal to 2 become 1 and entries equal to 3 become 2; positions that
        ' map to themselves are skipped. Indices 0 to 71 are visited.
        For i = 0 To Agg67.Length - 1
            If i = Agg67(i) Then
                'do nothing - since this is identical
            Else
                For J As Integer = 0 To 71
                    If _BEAdat.a(J) = i Then
                        ' take this value and replace it with the final aggregated value
                        a(J) = Agg67(i)
                    End If
                Next
            End If
        Next
        ' The remapped vector is stored before BEADat.Aggregate runs on the two maps.
        _BEAdat.a = a

        ' and aggregate the output data
        'also note how we aggregate to the second aggregation scheme which includes the 
        'appropriately aggregated final demand vectors
        BEADat.Aggregate(Agg65, Agg67)

    End Sub


    Private Sub SaveAggregationScheme(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim bFormatter As New BinaryFormatter
        Dim file_stream As FileStream
        Dim SaveAggregationSchemeDialog As New SaveFileDialog()
        SaveAggregationSchemeDialog.Title = "Enter Filename To Save Aggregation Scheme"
        SaveAggregationSchemeDialog.InitialDirectory = CurDir()
        SaveAggregationSchemeDialog.Filter = "agg files (*.agg)|*.agg|All files (*.*)|*.*"
        SaveAggregationSchemeDialog.FilterIndex = 1
        SaveAggregationSchemeDialog.RestoreDirectory = True


        If (SaveAggregationSchemeDialog.ShowDialog() = DialogResult.OK) Then
            Dim URL As String = SaveAggregationSchemeDialog.FileName
            ' Two files are written: FileName holds the Base64 form that LoadButton_Click reads,
            ' and FileName with "_s2" appended holds the same text unencoded.
            Dim URL2 As String = SaveAggregationSchemeDialog.FileName & "_s2"
            ' The header lines are title, path, time, aggregate count and sector count;
            ' ProcessingAggregationLoad skips the first three by position and reads the counts
            ' from the fourth and fifth.
            Dim AggText As String = "Aggregation Scheme" & vbCrLf
            AggText = AggText & URL & vbCrLf
            AggText = AggText & DateAndTime.Now.ToString & vbCrLf
            AggText = AggText & ClsAggs.Count & vbCrLf
            AggText = AggText & ClsSects.Count & vbCrLf
            AggText = AggText & "<ca>" & vbCrLf
            For Each ca As clsAgg In ClsAggs
                ' Each aggregate takes five lines in the fixed order name, isGov, index, count,
                ' Abbrev, which matches loop1 cases 0 to 4 in the reader.
                AggText = AggText & "<sector>" & vbCrLf
                AggText = AggText & ca.Name & vbCrLf
                AggText = AggText & ca.isGov & vbCrLf
                AggText = AggText & ca.index & vbCrLf
                AggText = AggText & ca.count & vbCrLf
                AggText = AggText & ca.Abbrev & vbCrLf
                AggText = AggText & "</sector>" & vbCrLf
            Next
            AggText = AggText & "</ca>" & vbCrLf

            AggText = AggText & "<sa>" & vbCrLf
            For Each cs As clsSect In ClsSects
                ' Each sector takes four lines: name, isGov, parent aggregate name and Abbrev. The
                ' parent is stored by name, so aggregate names need to be unique for the link to
                ' survive a reload.
                AggText = AggText & "<sector>" & vbCrLf
                AggText = AggText & cs.Name & vbCrLf
                AggText = AggText & cs.isGov & vbCrLf
                AggText = AggText & cs.agg.Name & vbCrLf
                AggText = AggText & cs.Abbrev & vbCrLf
                AggText = AggText & "</sector>" & vbCrLf
            Next
            AggText = AggText & "</sa>" & vbCrLf

            Try
                'save a text version
                file_stream = New FileStream(URL2, FileMode.OpenOrCreate, FileAccess.Write)
                bFormatter.Serialize(file_stream, AggText)
                file_stream.Close()
                'now save the encoded version
                Dim b As Byte()
                Dim s As String
                Dim Enc As New System.Text.ASCIIEncoding
                ' ASCIIEncoding replaces characters outside the ASCII range with '?', so such
                ' names come back altered.
                b = Enc.GetBytes(AggText)
                s = System.Convert.ToBase64String(b)
                file_stream = New FileStream(URL, FileMode.OpenOrCreate, FileAccess.Write)
                ' Both files hold a single serialized string, which is what LoadButton_Click
                ' deserializes.
                bFormatter.Serialize(file_stream, s)
                file_stream.Close()

            Catch ex As Exception
                ' Failures are only reported; nothing on the form changes.
                MsgBox(ex.Message)
            End Try
        Else
            Return
        End If


    End Sub
    ''' <summary>
    ''' Reads a tab-separated scheme in which each line starts with a key. It returns True only if
    ''' an Agg65 line was read and matched the current industries. Without a URL it asks for a file,
    ''' and cancelling leaves URL empty and returns False.
    ''' </summary>
    Public Function LoadAgg(Optional URL As String = "") As Boolean
        LoadAgg = False
        If URL.Length = 0 Then

            Dim OpenAggregationSchemeDialog As New OpenFileDialog()
            OpenAggregationSchemeDialog.Title = "Select Aggregation Scheme To Load"
            OpenAggregationSchemeDialog.InitialDirectory = CurDir()
            OpenAggregationSchemeDialog.Filter = "agg files (*.agg)|*.agg|All files (*.*)|*.*"
            OpenAggregationSchemeDialog.FilterIndex = 1
            OpenAggregationSchemeDialog.RestoreDirectory = True
            If (OpenAggregationSchemeDialog.ShowDialog() = DialogResult.OK) Then
                URL = OpenAggregationSchemeDialog.FileName
            End If
        End If

        If URL.Length > 0 Then
            Try

                Using sReadFile As New IO.StreamReader(URL)
                    Dim ln As String

                    While Not (sReadFile.EndOfStream)
                        ln = sReadFile.ReadLine
                        ' Lines of two characters or fewer are skipped; the key is the text before
                        ' the first tab.
                        If ln.Length > 2 Then
                            Dim st As String = ln.Substring(0, ln.IndexOf(vbTab))
                            ln = ln.Substring(ln.IndexOf(vbTab) + 1)
                            ' Trailing tabs and spaces are cut so that Split yields no empty final
                            ' field for Integer.Parse to reject.
                            ln = ln.TrimEnd({CChar(vbTab), " "c})

                            ' Under Option Compare Text, Select Case matches these keys without
                            ' regard to case.
                            Select Case st
                                Case "Agg65"
                                    LoadAgg = True
                                    'data will be based on aggregation stored as Agg65
                                    Agg65 = strArr2Int(ln.Split(vbTab))
                                    For i = 0 To UBound(Agg65)
                                        Agg65(i) -= 1
                                    Next
                                    'check to see if this is indeed the current aggregation scheme loaded
                                    If Agg65.GetUpperBound(0) <> BEADat.NTables.hdrInd.GetUpperBound(0) Then
                                        MsgBox("The loaded aggregation scheme does Not match the current industries")
                                        LoadAgg = False
                                        Exit Function

                                    End If
                                Case "hdrInd"
                                    hdrInd = ln.Split(vbTab)
                                Case "hdrIndAbbr"
                                    hdrIndAbbr = ln.Split(vbTab)
                            End Select

                        End If
                    End While
                End Using

                ' Same derivation as in SetAgg: with Agg65 {0,0,1}, ReDim Preserve makes a new
                ' array of length 5 ending in 2 and 3, and Agg65 itself is left unchanged.
                Agg67 = Agg65
                ReDim Preserve Agg67(Agg65.Length + 1)

                Dim iMax As Integer = Max(Agg65)
                Agg67(Agg67.GetUpperBound(0) - 1) = iMax + 1
                Agg67(Agg67.GetUpperBound(0)) = iMax + 2

                ' The commodity headers are the industry headers plus two fixed trailing labels,
                ' built as a new array so hdrInd is not altered.
                hdrComm = hdrInd
                ReDim Preserve hdrComm(hdrComm.Length + 1)
                hdrComm(hdrComm.GetUpperBound(0) - 1) = "Non-Comparable Imports"
                hdrComm(hdrComm.GetUpperBound(0)) = "Scrap, used And secondhand goods"

                ' The abbreviations follow the same pattern, with two fixed short labels appended.
                hdrCommAbbr = hdrIndAbbr
                ReDim Preserve hdrCommAbbr(hdrCommAbbr.Length + 1)
                hdrCommAbbr(hdrCommAbbr.GetUpperBound(0) - 1) = "NCI"
                hdrCommAbbr(hdrCommAbbr.GetUpperBound(0)) = "Scrap"

            Catch ex As System.IO.IOException
                If Err.Number = 57 Then
                    MsgBox("Input data file appears To be In use, And cannot be opened" & vbCrLf & "Please close " & URL)
                Else
                    MsgBox("Unable To open " & vbCrLf & URL & vbCrLf & "Check that it exists, And that it's not in use")
                End If
            End Try
        End If

    End Function
    ''' <summary>
    ''' Inverse of the -1 applied in LoadAgg: position 0 becomes "1".
    ''' </summary>
    Private Function Int2StrPlus1(obj As Integer) As String
        Return (obj + 1).ToString
    End Function
    ''' <summary>
    ''' Starts from 0, so the result is never negative and an empty array gives 0; {0,1,1} gives 1.
    ''' </summary>
    Private Function Max(ByVal arr() As Integer) As Integer
        Dim iMax As Integer
        For Each obj As Integer In arr
            If obj > iMax Then iMax = obj
        Next
        Return iMax
    End Function

    ''' <summary>
    ''' Each element must be an integer literal; Integer.Parse throws otherwise, empty fields
    ''' included.
    ''' </summary>
    Private Function strArr2Int(ByVal arr() As String) As Integer()
        Dim i As Integer
        Dim arrOut(arr.GetUpperBound(0)) As Integer
        For i = 0 To arr.GetUpperBound(0)
            arrOut(i) = Integer.Parse(arr(i))
        Next
        Return arrOut
    End Function

    Private Sub LoadButton_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim URL As String = ""
        Dim LoadAggregationSchemeDialog As New OpenFileDialog()
        Dim bFormatter As New BinaryFormatter
        ' The binder rejects any record that needs type resolution; the file is expected to hold
        ' only the Base64 string written by SaveAggregationScheme.
        bFormatter.Binder = New StringOnlyBinder
        Dim file_stream As FileStream
        Dim s As String = ""
        LoadAggregationSchemeDialog.Title = "Select Aggregation Scheme to Load"
        LoadAggregationSchemeDialog.InitialDirectory = CurDir()
        LoadAggregationSchemeDialog.Filter = "IO-SNAP aggregation data files (*.agg)|*.agg"
        LoadAggregationSchemeDialog.FilterIndex = 1
        LoadAggregationSchemeDialog.RestoreDirectory = True
        If (LoadAggregationSchemeDialog.ShowDialog() = DialogResult.OK) Then
            URL = LoadAggregationSchemeDialog.FileName
            Try
                file_stream = New FileStream(URL, FileMode.Open, FileAccess.Read)
                ' Reverses the save: deserialize the string, decode it from Base64, read the bytes
                ' as ASCII text, then parse it.
                Dim x As String = bFormatter.Deserialize(file_stream)
                Dim _b As Byte() = System.Convert.FromBase64String(x)
                s = System.Text.Encoding.ASCII.GetString(_b)
                ProcessingAggregationLoad(s)
                'build new one based on the result 

                ' set up second aggregation scheme for final demand

                BEADat = _BEAdat

                ' Reassigning BEADat above reran its setter, which reset Agg65 to identity and
                ' hdrInd and hdrComm to the data's headers; Agg67 is then derived from that Agg65,
                ' with two trailing positions past its maximum.
                Agg67 = Agg65
                ReDim Preserve Agg67(Agg65.Length + 1)
                Dim _t As Object
                _t = Max(Agg65)
                Agg67(Agg67.GetUpperBound(0) - 1) = _t + 1
                Agg67(Agg67.GetUpperBound(0)) = _t + 2
                ' The lists are rebuilt from the loaded aggregates' saved counts, so what is
                ' visible matches the state at save time.
                PopulateFormV2()
            Catch ex As Exception
                MsgBox("Error while reading aggregation file " & URL & vbCrLf & ex.Message & vbCrLf & ex.ToString)
            Finally
                ' The Finally closes the stream even when reading or parsing throws.
                If file_stream IsNot Nothing Then file_stream.Close()
            End Try
        End If

    End Sub
    Private Sub PopulateFormV2()
        PopulateAggregates()
        PopulateMaster()
    End Sub
    ''' <summary>
    ''' Parses the cleaned lines with a running line counter. After the fifth line, tags decide
    ''' which block is open, and loop1 counts the lines inside a &lt;sector&gt; block. The results
    ''' replace ClsAggs and ClsSects only at the end.
    ''' </summary>
    Private Sub ProcessingAggregationLoad(ByRef SS As String)
        Dim state As Integer = 0
        Dim aggCnt As Integer = 0
        Dim sectCnt As Integer = 0
        Dim CALoad As Boolean = False
        Dim SALoad As Boolean = False
        Dim CA As Boolean = False
        Dim loop1 As Integer = 0
        Dim nm As String = ""
        Dim gov As Boolean = False
        Dim ind As Integer = 0
        Dim cnt As Integer = 0
        Dim abbrev As String = ""
        Dim _cas As New List(Of clsAgg)
        Dim _css As New List(Of clsSect)
        Dim _c As clsAgg
        Dim _ca As clsAgg
        Dim _cs As clsSect

        Dim d As Object = CleanDataString(SS)
        For Each l As String In d
            Select Case state
                Case 0
                    'this is the ver
                Case 1
                    'this is the aggcnt
                Case 2
                    'this is the sectcnt
                Case 3
                    ' TryParse works on a Double, and the value is narrowed into the Integer
                    ' variable on return.
                    If Double.TryParse(l, aggCnt) Then
                    End If
                Case 4
                    If Double.TryParse(l, sectCnt) Then
                    End If
                Case Else
                    ' Field lines are handled before the tag test below, so the <sector> line
                    ' itself is never a field: it only sets CA and resets loop1, and the next line
                    ' becomes field 0.
                    If CALoad = True And CA = True Then
                        Select Case loop1
                            Case 0
                                'this is the name
                                nm = l
                            Case 1
                                'this is gov
                                If Boolean.TryParse(l, gov) Then

                                End If
                            Case 2
                                'is this an index
                                If Double.TryParse(l, ind) Then '

                                End If
                            Case 3
                                If Double.TryParse(l, cnt) Then '

                                End If

                            Case 4
                                'is this abbrev
                                abbrev = l
                                ' The aggregate is built once its fifth field, Abbrev, arrives;
                                ' the </sector> line then falls at loop1 5 and matches no case.
                                _ca = New clsAgg(nm, gov, ind, cnt, abbrev)
                                _cas.Add(_ca)
                        End Select
                        loop1 += 1
                    End If
                    If SALoad = True And CA = True Then
                        Select Case loop1
                            Case 0
                                'this is the name
                                nm = l
                            Case 1
                                'this is gov
                                If Boolean.TryParse(l, gov) Then

                                End If
                            Case 2
                                'this is the name of the parent aggregate
                                For Each _c In _cas
                                    'assign the parent to the child via pointer
                                    If String.Compare(_c.Name, l) = 0 Then _ca = _c
                                Next

                            Case 3
                                'is this abbrev
                                abbrev = l
                                ' Loaded sectors do not add to the parent's count; the counts
                                ' saved in the file are kept.
                                _cs = New clsSect(nm, gov, _ca, abbrev)
                                _css.Add(_cs)
                        End Select
                        loop1 += 1
                    End If

                    ' UCase makes tag recognition case-insensitive.
                    Select Case UCase(l)
                        Case "<CA>"
                            'this is the starting CA
                            CALoad = True
                        Case "</CA>"
                            CALoad = False
                        Case "<SECTOR>"
                            CA = True
                            loop1 = 0
                        Case "</SECTOR>"
                            CA = False
                        Case "<SA>"
                            SALoad = True
                        Case "</SA>"
                            SALoad = False
                    End Select

            End Select
            state += 1
        Next
        ' Visual Basic names are case-insensitive, so these assign the form's ClsAggs and ClsSects
        ' lists.
        Me.clsAggs = _cas
        Me.clsSects = _css
    End Sub
    ''' <summary>
    ''' Splits on carriage returns; trimming each piece of tabs, spaces, CR, LF and double quotes
    ''' removes the line feed of each CRLF pair. Empty lines and lines starting with '#' are
    ''' dropped, so the state counter in ProcessingAggregationLoad counts only the kept lines.
    ''' </summary>
    Private Function CleanDataString(ByVal s As String) As List(Of String)
        CleanDataString = New List(Of String)
        Dim T As String = ""
        Dim Tcomp As String = ""
        Dim j As Integer = 0
        Dim ST() As String
        ST = s.ToString.Split(vbCr)
        While j < ST.Length
            T = ST(j).Trim(vbTab, " ", vbCr, vbLf, Chr(34))
            If T.StartsWith(Chr(35)) Or T.Length = 0 Then
            Else
                CleanDataString.Add(Tcomp & T)
            End If
            j += 1
        End While
    End Function


End Class
