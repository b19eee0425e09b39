' Stores a national input-output dataset at its most detailed government breakdown and serves it
' at three levels chosen by GovAggLevel. At the imputed level it is served as stored; at the total
' level four government industries and commodities fold into one, and at the federal/state-local
' level they fold into two pairs. Make and Use are folded once, in SetMake and SetUse, into
' parallel fields, while the other tables are stored detailed and folded on each read. SetMake, or
' setCountsInd and setCountsComm, must run before SetUse and before any folded read, because the
' counts they set size every result. Option Compare Text makes the string equality tests here
' case-insensitive.
Option Compare Text

Imports Matrix_Lib
Imports Matrix_Lib.Vector
Imports Matrix_Lib.Matrix
Imports IOSNAP.GenDataStatus
Imports System.Math

''' <summary>
''' Marked Serializable, so every field is written when the object is serialized, including the
''' Matrix_Lib tables, FTE_Ratio and GovAggLevel, and their types must themselves be serializable
''' for that to succeed.
''' </summary>
<Serializable()> Public Class NatTables
    Implements ICloneable


    ''' <summary>
    ''' Builds a copy by calling Clone on every table, cloned header array and FTE_Ratio, and
    ''' copying the six counts by value. Every cloned field must be set first, because calling Clone
    ''' on a field that is Nothing throws a NullReferenceException. The copy's GovAggLevel is the
    ''' new GenDataStatus from its own field initializer, not this object's.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim btmp As New NatTables
        btmp.Make_Table = Make_Table.Clone
        btmp.Make_Table_Total = Make_Table_Total.Clone
        btmp.Make_Table_FedState = Make_Table_FedState.Clone
        btmp.Use_Table = Use_Table.Clone
        btmp.av = av.Clone
        btmp.Use_Table_Total = Use_Table_Total.Clone
        btmp.Use_Table_FedState = Use_Table_FedState.Clone
        btmp.VA_Table = VA_Table.Clone
        btmp.FTE_Ratio = FTE_Ratio.Clone
        btmp.SCRAP_Table = SCRAP_Table.Clone
        btmp.NCI_Table = NCI_Table.Clone
        btmp.FinDem_Table = FinDem_Table.Clone
        btmp.Imports_Table = Imports_Table.Clone
        btmp.Employment_FTE = Employment_FTE.Clone
        btmp.Employment_JOBS = Employment_JOBS.Clone
        btmp.RegEmployment_FTE = RegEmployment_FTE.Clone
        btmp.RegEmployment_JOBS = RegEmployment_JOBS.Clone
        btmp.PCE_Table = PCE_Table.Clone
        btmp.hdrInd_FedState = hdrInd_FedState.Clone
        btmp.hdrInd_imputed = hdrInd_imputed.Clone
        btmp.hdrInd_total = hdrInd_total.Clone
        btmp.hdrIndBase = hdrIndBase.Clone
        btmp.hdrIndAdjGov = hdrIndAdjGov.Clone
        btmp.hdrIndFedStateLocGov = hdrIndFedStateLocGov.Clone
        btmp.hdrIndTotGov = hdrIndTotGov.Clone
        btmp.hdrComm_FedState = hdrComm_FedState.Clone
        btmp.hdrComm_Imputed = hdrComm_Imputed.Clone
        btmp.hdrComm_Total = hdrComm_Total.Clone
        ' The counts are Integers, so plain assignment gives the copy its own values.
        btmp.IndustryCount_Total = IndustryCount_Total
        btmp.IndustryCount_Imputed = IndustryCount_Imputed
        btmp.IndustryCount_FedState = IndustryCount_FedState
        btmp.CommodityCount_Total = CommodityCount_Total
        btmp.CommodityCount_Imputed = CommodityCount_Imputed
        btmp.CommodityCount_FedState = CommodityCount_FedState
        Return btmp
    End Function

    ''' <summary>
    ''' Imputed Make table as passed to SetMake. Industries are rows and commodities are columns,
    ''' with the government industries in the last four rows (I-4..I-1). The government commodities
    ''' sit in columns C-6..C-3, followed by two carried commodities at C-2 and C-1.
    ''' </summary>
    Private Make_Table As Matrix_Lib.Matrix
    ''' <summary>
    ''' Built by SetMake with I-3 rows and C-3 columns; Make returns it at TotalGovernment.
    ''' </summary>
    Private Make_Table_Total As Matrix_Lib.Matrix
    ''' <summary>
    ''' Built by SetMake with I-2 rows and C-2 columns; Make returns it at FedStateLocal.
    ''' </summary>
    Private Make_Table_FedState As Matrix_Lib.Matrix
    ''' <summary>
    ''' Built by SetUse with C-3 rows by I-3 columns; Use returns it at TotalGovernment.
    ''' </summary>
    Private Use_Table_Total As Matrix_Lib.Matrix
    ''' <summary>
    ''' Set only through Seta and returned by a unchanged at every level.
    ''' </summary>
    Private av As Vector
    ''' <summary>
    ''' Built by SetUse with C-2 rows by I-2 columns; Use returns it at FedStateLocal.
    ''' </summary>
    Private Use_Table_FedState As Matrix_Lib.Matrix
    ''' <summary>
    ''' Imputed Use table, with commodities as rows and industries as columns, in the same
    ''' government layout as Make_Table transposed.
    ''' </summary>
    Private Use_Table As Matrix_Lib.Matrix
    ''' <summary>
    ''' Kept only at the imputed level; VA folds its last four columns when read.
    ''' </summary>
    Private VA_Table As Matrix_Lib.Matrix
    ''' <summary>
    ''' One row with a column per imputed industry; Scrap folds it when read.
    ''' </summary>
    Private SCRAP_Table As Matrix_Lib.Matrix
    ''' <summary>
    ''' One row with a column per imputed industry; NCI folds it exactly as Scrap does.
    ''' </summary>
    Private NCI_Table As Matrix_Lib.Matrix
    ''' <summary>
    ''' One row with a column per imputed commodity; Import folds it when read.
    ''' </summary>
    Private Imports_Table As Matrix_Lib.Matrix
    ''' <summary>
    ''' One row per imputed commodity and any number of columns; FinDem folds only the rows.
    ''' </summary>
    Private FinDem_Table As Matrix_Lib.Matrix
    ''' <summary>
    ''' One entry per imputed commodity; PCE folds it when read.
    ''' </summary>
    Private PCE_Table As Matrix_Lib.Vector
    ''' <summary>
    ''' Full-length FTE employment per imputed industry, with government last. It holds a length-1
    ''' vector until the Employment setter replaces it.
    ''' </summary>
    Public Employment_FTE As New Vector(1)
    Public Employment_JOBS As New Vector(1)
    Public FTE_Ratio As New FTE_RATIO_CLASS 'makes the imputed employment
    ''' <summary>
    ''' Regional counterparts of the employment vectors, read and written through RegEmployment.
    ''' </summary>
    Public RegEmployment_FTE As New Vector(1)
    Public RegEmployment_JOBS As New Vector(1)
    ''' <summary>
    ''' The six counts are set only by SetMake, setCountsInd and setCountsComm, which always make
    ''' the FedState count imputed-2 and the Total count imputed-3.
    ''' </summary>
    Private IndustryCount_FedState As Integer
    Private CommodityCount_FedState As Integer
    Private IndustryCount_Total As Integer
    Private CommodityCount_Total As Integer
    Private IndustryCount_Imputed As Integer
    Private CommodityCount_Imputed As Integer
    ''' <summary>
    ''' Industry header arrays for the three levels, filled by setIndHeaders and returned by hdrInd.
    ''' </summary>
    Private hdrInd_imputed() As String
    Private hdrInd_total() As String
    Private hdrInd_FedState() As String
    Public hdrIndBase() As String
    Public hdrIndAdjGov() As String 'imported Make sheet industry
    Public hdrIndFedStateLocGov() As String 'FEDERAL TOTAL LOCAL LAt all govt 3---4
    Public hdrIndTotGov() As String
    Public hdrIndExpandedGov() As String 'whatever is the base model minus government minus the three GOVs
    ''' <summary>
    ''' Commodity header arrays for the three levels, filled by setCommHeaders and returned by
    ''' hdrComm.
    ''' </summary>
    Private hdrComm_Imputed() As String
    Private hdrComm_Total() As String
    Private hdrComm_FedState() As String
    Public hdrCommBase() As String
    Public hdrCommAdjGov() As String 'ADJUSTED SheetCOMMODITYHdrs minus government but including nci minus people
    '(note people is not in my base model though it is in imported model
    Public hdrCommFedStateLocGov() As String
    Public hdrCommTotGov() As String
    Public hdrCommExpandedGov() As String 'BaseModelCommGov minus 4 gov goods and service plus 2 Gov
    ''' <summary>
    ''' Every level-dependent member reads this; getFTE_Type also picks the employment basis. A
    ''' change takes effect on the next read, because Make and Use keep all three versions and the
    ''' other tables are folded on each read.
    ''' </summary>
    Public GovAggLevel As New GenDataStatus

    ''' <summary>
    ''' Returns the industry count for the current level, and any level other than the three named
    ''' falls back to the imputed count. The count is zero until SetMake or setCountsInd runs.
    ''' Example: 10 imputed industries give 8 at FedStateLocal and 7 at TotalGovernment.
    ''' </summary>
    Public Function getIndustryCount() As Integer
        Dim nn As Integer = 0
        Select Case GovAggLevel.getAggLevel
            Case GenDataStatus.dataStatusType.ImputedGov : nn = IndustryCount_Imputed
            Case GenDataStatus.dataStatusType.TotalGovernment : nn = IndustryCount_Total
            Case GenDataStatus.dataStatusType.FedStateLocal : nn = IndustryCount_FedState
            Case Else : nn = IndustryCount_Imputed
        End Select
        Return nn

    End Function
    ''' <summary>
    ''' Same selection as getIndustryCount, applied to commodities. Example: 20 imputed commodities
    ''' give 18 at FedStateLocal and 17 at TotalGovernment.
    ''' </summary>
    Public Function getCommodityCount() As Integer
        Dim nn As Integer = 0
        Select Case GovAggLevel.getAggLevel
            Case GenDataStatus.dataStatusType.ImputedGov : nn = CommodityCount_Imputed
            Case GenDataStatus.dataStatusType.TotalGovernment : nn = CommodityCount_Total
            Case GenDataStatus.dataStatusType.FedStateLocal : nn = CommodityCount_FedState
            Case Else : nn = CommodityCount_Imputed
        End Select
        Return nn

    End Function
    ''' <summary>
    ''' Returns the single-row scrap table for the current level. The imputed level returns the
    ''' stored table. The folded levels build a new row of getIndustryCount columns, copy the
    ''' non-government columns and fold the last four imputed industry columns.
    ''' </summary>
    Public Property Scrap() As Matrix_Lib.Matrix
        Get
            Dim t As New Matrix_Lib.Matrix(1, 1)
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov : t = SCRAP_Table
                Case GenDataStatus.dataStatusType.TotalGovernment
                    ' Total folds columns I-4..I-1 into the last column. Example with 10 imputed
                    ' industries: the result has 7 columns, columns 0-5 are copied and column 6 =
                    ' scrap 6+7+8+9.
                    t = New Matrix_Lib.Matrix(1, getIndustryCount)
                    For i As Integer = 0 To getIndustryCount() - 1
                        t(0, i) = SCRAP_Table(0, i)
                    Next
                    Dim endindex As Integer
                    endindex = getIndustryCount() - 1
                    ' The indexes endindex+1 to endindex+3 lie past the result width but inside
                    ' SCRAP_Table, so SCRAP_Table must keep the full imputed width.
                    t(0, endindex) = SCRAP_Table(0, endindex) + SCRAP_Table(0, endindex + 1) + SCRAP_Table(0, endindex + 2) + SCRAP_Table(0, endindex + 3)
                Case GenDataStatus.dataStatusType.FedStateLocal
                    ' FedStateLocal folds the same four columns into two pairs. Example with 10
                    ' imputed industries: the result has 8 columns, columns 0-5 are copied, column
                    ' 6 = scrap 6+7 and column 7 = scrap 8+9.
                    t = New Matrix_Lib.Matrix(1, getIndustryCount)
                    ' The copy also fills the last two columns, and the two lines after it
                    ' overwrite them with the pair sums.
                    For i As Integer = 0 To (getIndustryCount() - 1)
                        t(0, i) = SCRAP_Table(0, i)
                    Next
                    Dim endindex As Integer
                    endindex = getIndustryCount() - 1
                    ' With endindex = I-3, the first pair lands at I-4 and the second at I-3, the
                    ' positions setIndHeaders labels Federal Government and State and Local
                    ' Government.
                    t(0, endindex - 1) = SCRAP_Table(0, endindex) + SCRAP_Table(0, endindex - 1) 'federal government plus state and local
                    t(0, endindex) = SCRAP_Table(0, endindex + 2) + SCRAP_Table(0, endindex + 1)
                Case Else
                    t = SCRAP_Table
            End Select
            Return t
        End Get

        Set(value As Matrix_Lib.Matrix)
            SCRAP_Table = value
        End Set
    End Property

    ''' <summary>
    ''' Folds the single-row NCI table exactly as Scrap folds scrap: the last four imputed industry
    ''' columns become one column at TotalGovernment and two pair columns at FedStateLocal. The
    ''' worked numbers are at Scrap.
    ''' </summary>
    Public Property NCI() As Matrix_Lib.Matrix
        Get
            Dim t As New Matrix_Lib.Matrix(1, 1)
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov : t = NCI_Table
                Case GenDataStatus.dataStatusType.TotalGovernment
                    t = New Matrix_Lib.Matrix(1, getIndustryCount)
                    For i As Integer = 0 To getIndustryCount() - 1
                        t(0, i) = NCI_Table(0, i)
                    Next
                    Dim endindex As Integer
                    endindex = getIndustryCount() - 1
                    ' As with Scrap, NCI_Table must keep the full imputed width for these indexes
                    ' to exist.
                    t(0, endindex) = NCI_Table(0, endindex) + NCI_Table(0, endindex + 1) + NCI_Table(0, endindex + 2) + NCI_Table(0, endindex + 3)
                Case GenDataStatus.dataStatusType.FedStateLocal
                    t = New Matrix_Lib.Matrix(1, getIndustryCount)
                    For i As Integer = 0 To (getIndustryCount() - 1)
                        t(0, i) = NCI_Table(0, i)
                    Next
                    Dim endindex As Integer
                    endindex = getIndustryCount() - 1
                    t(0, endindex - 1) = NCI_Table(0, endindex) + NCI_Table(0, endindex - 1) 'federal government plus state and local
                    t(0, endindex) = NCI_Table(0, endindex + 2) + NCI_Table(0, endindex + 1)
                Case Else
                    t = NCI_Table
            End Select
            Return t
        End Get

        Set(value As Matrix_Lib.Matrix)
            NCI_Table = value
        End Set
    End Property

    ''' <summary>
    ''' Returns PCE per commodity for the current level. The imputed layout ends with four
    ''' government commodities at C-6..C-3, then two commodities at C-2 and C-1 that are carried
    ''' unchanged. The folded views sum the four government entries and shift the two carried
    ''' entries down.
    ''' </summary>
    Public Property PCE() As Vector
        Get
            Dim t As New Vector(1)
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov : t = PCE_Table
                Case GenDataStatus.dataStatusType.TotalGovernment
                    ' Example with 20 imputed commodities: 17 entries, entries 0-13 copied, 14 =
                    ' pce 14+15+16+17, 15 = pce 18 and 16 = pce 19. The copy reads only up to
                    ' index 16, so it stays inside PCE_Table.
                    t = New Matrix_Lib.Vector(getCommodityCount)
                    For i As Integer = 0 To getCommodityCount() - 1
                        t(i) = PCE_Table(i)
                    Next
                    Dim endindex As Integer
                    ' Here endindex is C-6, the first government commodity, not the last element
                    ' of the result.
                    endindex = getCommodityCount() - 3
                    t(endindex) = PCE_Table(endindex) + PCE_Table(endindex + 1) + PCE_Table(endindex + 2) + PCE_Table(endindex + 3)
                    t(endindex + 1) = PCE_Table(endindex + 4)
                    t(endindex + 2) = PCE_Table(endindex + 5)
                Case GenDataStatus.dataStatusType.FedStateLocal
                    ' Example with 20 imputed commodities: 18 entries, entries 0-13 copied, 14 =
                    ' pce 14+15, 15 = pce 16+17, 16 = pce 18 and 17 = pce 19.
                    t = New Matrix_Lib.Vector(getCommodityCount)
                    For i As Integer = 0 To (getCommodityCount() - 1)
                        t(i) = PCE_Table(i)
                    Next
                    Dim endindex As Integer
                    ' Here endindex is the last result index, C-3, so endindex-3 is the first
                    ' government commodity and endindex+2 is the last imputed entry.
                    endindex = getCommodityCount() - 1
                    ' As in Import: the four government commodities fold into two pairs and the
                    ' two carried commodities move down.
                    t(endindex - 3) = PCE_Table(endindex - 2) + PCE_Table(endindex - 3)
                    t(endindex - 2) = PCE_Table(endindex) + PCE_Table(endindex - 1)
                    t(endindex - 1) = PCE_Table(endindex + 1)
                    t(endindex) = PCE_Table(endindex + 2)
                Case Else
                    t = PCE_Table
            End Select
            Return t
        End Get
        Set(value As Vector)
            PCE_Table = value
        End Set
    End Property
    ''' <summary>
    ''' Folds the single-row imports table with the same commodity layout and offsets as PCE. It
    ''' returns a new row of getCommodityCount columns at the folded levels and the stored table at
    ''' the imputed level.
    ''' </summary>
    Public Property Import() As Matrix_Lib.Matrix
        Get
            Dim t As New Matrix_Lib.Matrix(1, 1)
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov : t = Imports_Table
                Case GenDataStatus.dataStatusType.TotalGovernment
                    t = New Matrix_Lib.Matrix(1, getCommodityCount)
                    For i As Integer = 0 To getCommodityCount() - 1
                        t(0, i) = Imports_Table(0, i)
                    Next
                    Dim endindex As Integer
                    ' Here endindex = C-6. Example with 20 imputed commodities: column 14 =
                    ' imports 14+15+16+17, column 15 = imports 18 and column 16 = imports 19.
                    endindex = getCommodityCount() - 3
                    t(0, endindex) = Imports_Table(0, endindex) + Imports_Table(0, endindex + 1) + Imports_Table(0, endindex + 2) + Imports_Table(0, endindex + 3)
                    t(0, endindex + 1) = Imports_Table(0, endindex + 4)
                    t(0, endindex + 2) = Imports_Table(0, endindex + 5)

                Case GenDataStatus.dataStatusType.FedStateLocal
                    t = New Matrix_Lib.Matrix(1, getCommodityCount)
                    For i As Integer = 0 To (getCommodityCount() - 1)
                        t(0, i) = Imports_Table(0, i)
                    Next
                    Dim endindex As Integer
                    ' Here endindex = C-3, the last result column. The four government columns
                    ' fold pairwise into C-6 and C-5, and the two trailing columns move to C-4 and
                    ' C-3.
                    endindex = getCommodityCount() - 1
                    t(0, endindex - 3) = Imports_Table(0, endindex - 2) + Imports_Table(0, endindex - 3)         'sl goods + fed goods 
                    t(0, endindex - 2) = Imports_Table(0, endindex) + Imports_Table(0, endindex - 1) 'sl services + fed services
                    t(0, endindex - 1) = Imports_Table(0, endindex + 1) 'sl gars
                    t(0, endindex) = Imports_Table(0, endindex + 2) 'fed gars


                Case Else
                    t = Imports_Table
            End Select
            Return t
        End Get
        Set(value As Matrix_Lib.Matrix)
            Imports_Table = value
        End Set
    End Property
    ''' <summary>
    ''' Final demand has one row per imputed commodity and any number of columns. The folded views
    ''' keep every column and fold only the government rows, using the same row layout as PCE.
    ''' </summary>
    Public Property FinDem() As Matrix_Lib.Matrix
        Get
            Dim t As New Matrix_Lib.Matrix(1, 1)
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov : t = FinDem_Table
                Case GenDataStatus.dataStatusType.TotalGovernment
                    ' Rows below endindex (C-6) are copied, then the three rows from endindex on
                    ' are built, so every cell is filled without a full copy first. Example with
                    ' 20 commodities, for each column j: row 14 = rows 14+15+16+17, row 15 = row
                    ' 18, row 16 = row 19.
                    t = New Matrix_Lib.Matrix(getCommodityCount, FinDem_Table.NoCols)
                    Dim endindex As Integer = getCommodityCount() - 3
                    For i As Integer = 0 To endindex - 1
                        For j = 0 To FinDem_Table.NoCols - 1
                            t(i, j) = FinDem_Table(i, j)
                        Next
                    Next
                    For j = 0 To FinDem_Table.NoCols - 1
                        t(endindex, j) = FinDem_Table(endindex, j) + FinDem_Table(endindex + 1, j) + FinDem_Table(endindex + 2, j) + FinDem_Table(endindex + 3, j)
                        t(endindex + 1, j) = FinDem_Table(endindex + 4, j)
                        t(endindex + 2, j) = FinDem_Table(endindex + 5, j)
                    Next

                Case GenDataStatus.dataStatusType.FedStateLocal
                    t = New Matrix_Lib.Matrix(getCommodityCount, FinDem_Table.NoCols)
                    ' getCommodityCount()-4 is again C-6, because the FedState count is C-2.
                    ' Example with 20 commodities: 18 rows, row 14 = rows 14+15, row 15 = rows
                    ' 16+17, row 16 = row 18, row 17 = row 19.
                    Dim endindex As Integer = getCommodityCount() - 4
                    For i As Integer = 0 To (endindex - 1)
                        For j As Integer = 0 To (FinDem_Table.NoCols - 1)
                            t(i, j) = FinDem_Table(i, j)
                        Next
                    Next
                    For j As Integer = 0 To (FinDem_Table.NoCols - 1)
                        t(endindex, j) = FinDem_Table(endindex, j) + FinDem_Table(endindex + 1, j)  'total goods plus total services
                        t(endindex + 1, j) = FinDem_Table(endindex + 2, j) + FinDem_Table(endindex + 3, j)     'federal plus total local  
                        t(endindex + 2, j) = FinDem_Table(endindex + 4, j) 'sl gars
                        t(endindex + 3, j) = FinDem_Table(endindex + 5, j) 'fed gars
                    Next

                Case Else
                    t = FinDem_Table
            End Select
            Return t
        End Get
        Set(value As Matrix_Lib.Matrix)
            FinDem_Table = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Make table for the current level from the three versions SetMake built, so
    ''' nothing is computed here. Before SetMake runs, all three fields are Nothing.
    ''' </summary>
    Public Function Make() As Matrix_Lib.Matrix
        Dim being_returned = New Matrix_Lib.Matrix(1, 1)
        Select Case GovAggLevel.getAggLevel
            Case GenDataStatus.dataStatusType.ImputedGov : being_returned = Make_Table
            Case GenDataStatus.dataStatusType.TotalGovernment : being_returned = Make_Table_Total
            Case GenDataStatus.dataStatusType.FedStateLocal : being_returned = Make_Table_FedState
            Case Else : being_returned = Make_Table
        End Select
        Return being_returned
    End Function

    ''' <summary>
    ''' Stores the imputed Make table, sets all six counts from its size and builds the total and
    ''' FedState versions. The total table has I-3 rows and C-3 columns, and the FedState table has
    ''' I-2 and C-2. Example: a 10 × 20 input gives a 7 × 17 total table and an 8 × 18 FedState
    ''' table. The offsets need at least four industry rows and six commodity columns.
    ''' </summary>
    Public Sub SetMake(ByRef _make As Matrix_Lib.Matrix)
        Make_Table = _make
        IndustryCount_Imputed = Make_Table.NoRows
        CommodityCount_Imputed = Make_Table.NoCols
        IndustryCount_FedState = IndustryCount_Imputed - 2
        IndustryCount_Total = IndustryCount_Imputed - 3
        CommodityCount_FedState = CommodityCount_Imputed - 2
        CommodityCount_Total = CommodityCount_Imputed - 3
        Make_Table_Total = New Matrix_Lib.Matrix(IndustryCount_Total, CommodityCount_Total)
        Make_Table_FedState = New Matrix_Lib.Matrix(IndustryCount_FedState, CommodityCount_FedState)

        Dim State_Local_Total As New Vector(CommodityCount_Imputed)
        Dim Federal_State_Local As New Vector(CommodityCount_Imputed)
        Dim Federal_Total As New Vector(CommodityCount_Imputed)
        'jump through a few hoops so that we can create a matrix in which government subcommodities are grouped
        'commodity tax is taken through VA and not made

        For i As Integer = 0 To (IndustryCount_Imputed - 4)
            ' Columns up to C-7 copy straight across, and C-6 is the first government commodity
            ' column. The row loop also covers I-4, the first government row, whose values are all
            ' overwritten further down.
            Dim not_counting_except_for_make As Integer = CommodityCount_Imputed - 6
            Dim start_column As Integer = CommodityCount_Imputed - 7
            For j = 0 To start_column
                Make_Table_Total(i, j) = Make_Table(i, j)
                Make_Table_FedState(i, j) = Make_Table(i, j)
            Next
            ' Total sums the four government commodity columns into column C-6 and shifts the two
            ' carried columns to C-5 and C-4. Example with 20 commodities: column 14 = cols
            ' 14+15+16+17, column 15 = col 18, column 16 = col 19.
            Make_Table_Total(i, not_counting_except_for_make) = Make_Table(i, not_counting_except_for_make) + Make_Table(i, not_counting_except_for_make + 1) + Make_Table(i, not_counting_except_for_make + 2) + Make_Table(i, not_counting_except_for_make + 3)
            'adding up all of the Government Farm, industrial, service totals
            'Federal
            Make_Table_Total(i, not_counting_except_for_make + 1) = Make_Table(i, not_counting_except_for_make + 4)
            Make_Table_Total(i, not_counting_except_for_make + 2) = Make_Table(i, not_counting_except_for_make + 5)
            'State and Local
            Make_Table_FedState(i, not_counting_except_for_make) = Make_Table(i, not_counting_except_for_make) + Make_Table(i, not_counting_except_for_make + 1)
            ' FedState pairs the same four columns: C-6 gets cols C-6+C-5, C-5 gets cols C-4+C-3,
            ' and the carried columns land at C-4 and C-3.
            Make_Table_FedState(i, not_counting_except_for_make + 1) = Make_Table(i, not_counting_except_for_make + 2) + Make_Table(i, not_counting_except_for_make + 3)
            'Federal
            Make_Table_FedState(i, not_counting_except_for_make + 2) = Make_Table(i, not_counting_except_for_make + 4)
            Make_Table_FedState(i, not_counting_except_for_make + 3) = Make_Table(i, not_counting_except_for_make + 5)

        Next

        ' Total_Gov_index = I-4 is both the single government row of the total table and the first
        ' of the two government rows of the FedState table. Total_Gov_sub_index = C-6 is the first
        ' government commodity column.
        Dim Total_Gov_index As Integer = IndustryCount_Total - 1
        Dim Total_Gov_sub_index As Integer = CommodityCount_Imputed - 6
        For j = 0 To (CommodityCount_Imputed - 1)
            ' Each column j is summed across the government rows. State_Local_Total sums all four
            ' rows I-4..I-1, Federal_State_Local sums I-4 and I-3, and Federal_Total sums I-2 and
            ' I-1. These vectors then supply the government rows for every column.
            State_Local_Total(j) = Make_Table(Total_Gov_index, j) + Make_Table(Total_Gov_index + 1, j) + Make_Table(Total_Gov_index + 2, j) + Make_Table(Total_Gov_index + 3, j)
            Federal_State_Local(j) = Make_Table(Total_Gov_index, j) + Make_Table(Total_Gov_index + 1, j)
            Federal_Total(j) = Make_Table(Total_Gov_index + 2, j) + Make_Table(Total_Gov_index + 3, j)
        Next
        'adding up all of the Government Farm, industrial, service totals
        'Federal
        Make_Table_Total(Total_Gov_index, Total_Gov_sub_index + 1) = State_Local_Total(Total_Gov_sub_index + 4)
        ' The summed vectors are indexed by imputed column, so entries C-2 and C-1 move to the
        ' shifted columns C-5 and C-4, the same shift the non-government rows get.
        Make_Table_Total(Total_Gov_index, Total_Gov_sub_index + 2) = State_Local_Total(Total_Gov_sub_index + 5)
        'State and Local
        Make_Table_FedState(Total_Gov_index, Total_Gov_sub_index + 2) = Federal_State_Local(Total_Gov_sub_index + 4)
        ' In the FedState table, row I-4 takes the Federal_State_Local sums and row I-3 takes the
        ' Federal_Total sums.
        Make_Table_FedState(Total_Gov_index + 1, Total_Gov_sub_index + 2) = Federal_Total(Total_Gov_sub_index + 4)
        'Federal
        Make_Table_FedState(Total_Gov_index, Total_Gov_sub_index + 3) = Federal_State_Local(Total_Gov_sub_index + 5)
        Make_Table_FedState(Total_Gov_index + 1, Total_Gov_sub_index + 3) = Federal_Total(Total_Gov_sub_index + 5)

        ' The government-row by government-commodity block folds in both directions. Its 4 × 4
        ' cells become one cell at (I-4, C-6) in the total table, or a 2 × 2 block of pair sums in
        ' the FedState table. Example with 10 × 20: total(6,14) = rows 6..9 summed over columns
        ' 14..17.
        Make_Table_Total(Total_Gov_index, Total_Gov_sub_index) = State_Local_Total(Total_Gov_sub_index) + State_Local_Total(Total_Gov_sub_index + 1) + State_Local_Total(Total_Gov_sub_index + 2) + State_Local_Total(Total_Gov_sub_index + 3)
        Make_Table_FedState(Total_Gov_index, Total_Gov_sub_index) = Federal_State_Local(Total_Gov_sub_index) + Federal_State_Local(Total_Gov_sub_index + 1)
        Make_Table_FedState(Total_Gov_index, Total_Gov_sub_index + 1) = Federal_State_Local(Total_Gov_sub_index + 2) + Federal_State_Local(Total_Gov_sub_index + 3)
        Make_Table_FedState(Total_Gov_index + 1, Total_Gov_sub_index) = Federal_Total(Total_Gov_sub_index) + Federal_Total(Total_Gov_sub_index + 1)
        Make_Table_FedState(Total_Gov_index + 1, Total_Gov_sub_index + 1) = Federal_Total(Total_Gov_sub_index + 2) + Federal_Total(Total_Gov_sub_index + 3)
        ' The non-government columns 0..C-7 of the government rows come straight from the summed
        ' vectors.
        For j = 0 To (CommodityCount_Imputed - 7)
            Make_Table_Total(Total_Gov_index, j) = State_Local_Total(j)
            Make_Table_FedState(Total_Gov_index, j) = Federal_State_Local(j)
            Make_Table_FedState(Total_Gov_index + 1, j) = Federal_Total(j)
        Next
    End Sub
    ''' <summary>
    ''' Returns the Use table for the current level from the three versions SetUse built; setting
    ''' the property runs SetUse.
    ''' </summary>
    Public Property Use() As Matrix_Lib.Matrix
        Get
            Dim t As New Matrix_Lib.Matrix(1, 1)
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov : t = Use_Table
                Case GenDataStatus.dataStatusType.TotalGovernment : t = Use_Table_Total
                Case GenDataStatus.dataStatusType.FedStateLocal : t = Use_Table_FedState
                Case Else : t = Use_Table
            End Select
            Return t
        End Get
        Set(value As Matrix_Lib.Matrix)
            SetUse(value)
        End Set
    End Property
    ''' <summary>
    ''' Stores the imputed Use table and builds its total and FedState versions. It folds government
    ''' commodity rows C-6..C-3 and government industry columns I-4..I-1 as SetMake does, and
    ''' carries rows C-2 and C-1. The matrices are sized from the stored counts, so SetMake or the
    ''' setCounts methods must already have run with counts matching _use.
    ''' </summary>
    Public Sub SetUse(ByRef _use As Matrix_Lib.Matrix)

        Use_Table_Total = New Matrix_Lib.Matrix(CommodityCount_Total, IndustryCount_Total)
        Use_Table_FedState = New Matrix_Lib.Matrix(CommodityCount_FedState, IndustryCount_FedState)


        Use_Table = _use
        Dim State_Local_Total As New Vector(IndustryCount_Imputed)
        Dim Federal_State_Local As New Vector(IndustryCount_Imputed)
        Dim Federal_Total As New Vector(IndustryCount_Imputed)
        Dim VA_ComCrossTotal As New Vector(IndustryCount_Imputed)
        Dim VA_ComCrossFedState As New Vector(IndustryCount_Imputed)

        ' Rows 0..C-6 copy columns 0..I-5 and fold the four government industry columns. Row C-6
        ' is included here but is fully overwritten later by the folded government row.
        For i As Integer = 0 To CommodityCount_Imputed - 6
            Dim not_counting_except_for_use As Integer = IndustryCount_Imputed - 4
            Dim start_column_useTotal As Integer = IndustryCount_Imputed - 5
            For j = 0 To start_column_useTotal
                Use_Table_Total(i, j) = Use_Table(i, j)
                Use_Table_FedState(i, j) = Use_Table(i, j)
            Next
            ' Total sets column I-4 to the sum of columns I-4..I-1. Example with 10 industries:
            ' column 6 = cols 6+7+8+9.
            Use_Table_Total(i, not_counting_except_for_use) = Use_Table(i, not_counting_except_for_use) + Use_Table(i, not_counting_except_for_use + 1) + Use_Table(i, not_counting_except_for_use + 2) + Use_Table(i, not_counting_except_for_use + 3)
            'adding up all of the Government Farm, industrial, service totals
            'Federal
            Use_Table_FedState(i, not_counting_except_for_use) = Use_Table(i, not_counting_except_for_use) + Use_Table(i, not_counting_except_for_use + 1)
            ' FedState sets column I-4 to cols I-4+I-3 and column I-3 to cols I-2+I-1. Example
            ' with 10 industries: column 6 = cols 6+7 and column 7 = cols 8+9.
            Use_Table_FedState(i, not_counting_except_for_use + 1) = Use_Table(i, not_counting_except_for_use + 2) + Use_Table(i, not_counting_except_for_use + 3)
            'State and Local
        Next
        ' CommodityCount_Total-3 is C-6, the first government commodity row.
        Dim Total_Gov_index As Integer = CommodityCount_Total - 3
        For j = 0 To IndustryCount_Imputed - 1
            ' Per industry column, State_Local_Total sums the four government rows,
            ' Federal_State_Local sums rows C-6 and C-5, and Federal_Total sums rows C-4 and C-3.
            ' The two VA_ComCross vectors hold the carried rows C-2 and C-1.
            State_Local_Total(j) = Use_Table(Total_Gov_index, j) + Use_Table(Total_Gov_index + 1, j) + Use_Table(Total_Gov_index + 2, j) + Use_Table(Total_Gov_index + 3, j)
            Federal_State_Local(j) = Use_Table(Total_Gov_index, j) + Use_Table(Total_Gov_index + 1, j)
            Federal_Total(j) = Use_Table(Total_Gov_index + 2, j) + Use_Table(Total_Gov_index + 3, j)
            VA_ComCrossFedState(j) = Use_Table(Total_Gov_index + 4, j)
            VA_ComCrossTotal(j) = Use_Table(Total_Gov_index + 5, j)

        Next
        Dim Total_index As Integer
        ' These lines fold the government industry entries of the summed vectors in place at I-4
        ' and I-3. The order matters: index I-3 is read as an original value before the second
        ' pair sum overwrites it.
        Total_index = IndustryCount_Imputed - 4
        'Federal
        State_Local_Total(Total_index) = State_Local_Total(Total_index) + State_Local_Total(Total_index + 1) + State_Local_Total(Total_index + 2) + State_Local_Total(Total_index + 3)
        Federal_State_Local(Total_index) = Federal_State_Local(Total_index) + Federal_State_Local(Total_index + 1)
        Federal_Total(Total_index) = Federal_Total(Total_index) + Federal_Total(Total_index + 1)
        Federal_State_Local(Total_index + 1) = Federal_State_Local(Total_index + 2) + Federal_State_Local(Total_index + 3)
        Federal_Total(Total_index + 1) = Federal_Total(Total_index + 2) + Federal_Total(Total_index + 3)
        'Total Gov CI
        VA_ComCrossFedState(Total_index) = VA_ComCrossFedState(Total_index) + VA_ComCrossFedState(Total_index + 1)
        VA_ComCrossTotal(Total_index) = VA_ComCrossTotal(Total_index) + VA_ComCrossTotal(Total_index + 1)
        'State and Local
        VA_ComCrossFedState(Total_index + 1) = VA_ComCrossFedState(Total_index + 2) + VA_ComCrossFedState(Total_index + 3)
        VA_ComCrossTotal(Total_index + 1) = VA_ComCrossTotal(Total_index + 2) + VA_ComCrossTotal(Total_index + 3)

        ' This loop writes the government and carried rows. The total table has only columns
        ' 0..I-4, so the guard skips j = I-3. At j = I-4 the carried rows take both pair entries,
        ' equal to the four original government columns (10 industries: row C-5 column 6 = row C-2
        ' cols 6..9). FedState takes every j.
        For j = 0 To (IndustryCount_Imputed - 3)
            If j < (IndustryCount_Imputed - 3) Then
                Use_Table_Total(Total_Gov_index, j) = State_Local_Total(j)
                If j < (IndustryCount_Imputed - 4) Then
                    Use_Table_Total(Total_Gov_index + 1, j) = VA_ComCrossFedState(j)
                    Use_Table_Total(Total_Gov_index + 2, j) = VA_ComCrossTotal(j)
                Else
                    Use_Table_Total(Total_Gov_index + 1, j) = VA_ComCrossFedState(j) + VA_ComCrossFedState(j + 1)
                    Use_Table_Total(Total_Gov_index + 2, j) = VA_ComCrossTotal(j) + VA_ComCrossTotal(j + 1)
                End If
            End If
            Use_Table_FedState(Total_Gov_index, j) = Federal_State_Local(j)
            Use_Table_FedState(Total_Gov_index + 1, j) = Federal_Total(j)
            Use_Table_FedState(Total_Gov_index + 2, j) = VA_ComCrossFedState(j)
            Use_Table_FedState(Total_Gov_index + 3, j) = VA_ComCrossTotal(j)
        Next
    End Sub

    ''' <summary>
    ''' Returns av as stored at every level, with nothing folded; setting the property forwards to
    ''' Seta.
    ''' </summary>
    Public Property a() As Vector
        Get
            Dim t As New Vector(72)
            t = av
            Return t
        End Get
        Set(value As Vector)
            Seta(value)
        End Set
    End Property
    ''' <summary>
    ''' Stores the given vector as av; no count or level is consulted.
    ''' </summary>
    Public Sub Seta(ByRef _a As Vector)
        av = _a
    End Sub
    ''' <summary>
    ''' Returns employment per industry for the current level. The values come from the FTE vector
    ''' or the jobs vector, as chosen by GovAggLevel.getFTE_Type. Both are stored at full imputed
    ''' length with the four government industries last, and the folded views are rebuilt on each
    ''' read. An employment type other than the two named falls through to the unfolded
    ''' Employment_FTE.
    ''' </summary>
    Public Property Employment() As Vector
        Get
            Dim FTEtmp As New Vector(1)

            Select Case GovAggLevel.getFTE_Type

                Case GenDataStatus.dataEmpStatus.FTE_BASED
                    Select Case GovAggLevel.getAggLevel
                        Case GenDataStatus.dataStatusType.FedStateLocal
                            ' FedStateLocal gives length n-2: entries 0..n-5 are copied and the
                            ' last two are pair sums. Example with n = 10: 8 entries, 6 = e6+e7
                            ' and 7 = e8+e9.
                            FTEtmp = New Vector(Employment_FTE.Count - 2)
                            For i As Integer = 0 To (Employment_FTE.Count - 5)
                                FTEtmp(i) = Employment_FTE(i)
                            Next
                            FTEtmp(Employment_FTE.Count - 4) = Employment_FTE(Employment_FTE.Count - 4) + Employment_FTE(Employment_FTE.Count - 3)
                            FTEtmp(Employment_FTE.Count - 3) = Employment_FTE(Employment_FTE.Count - 2) + Employment_FTE(Employment_FTE.Count - 1)

                        Case GenDataStatus.dataStatusType.TotalGovernment
                            ' TotalGovernment gives length n-3, and its last entry sums the four
                            ' government entries. Example with n = 10: 7 entries, and entry 6 =
                            ' e6+e7+e8+e9.
                            FTEtmp = New Vector(Employment_FTE.Count - 3)
                            For i As Integer = 0 To (Employment_FTE.Count - 5)
                                FTEtmp(i) = Employment_FTE(i)
                            Next
                            FTEtmp(Employment_FTE.Count - 4) = Employment_FTE(Employment_FTE.Count - 4) + Employment_FTE(Employment_FTE.Count - 3) + Employment_FTE(Employment_FTE.Count - 2) + Employment_FTE(Employment_FTE.Count - 1)

                        Case GenDataStatus.dataStatusType.ImputedGov
                            FTEtmp = Employment_FTE
                        Case Else
                            FTEtmp = Employment_FTE
                    End Select
                    Return FTEtmp
                Case GenDataStatus.dataEmpStatus.JOB_BASED
                    Select Case GovAggLevel.getAggLevel
                        Case GenDataStatus.dataStatusType.FedStateLocal
                            ' The jobs vector is folded with the same offsets as the FTE vector
                            ' above.
                            FTEtmp = New Vector(Employment_JOBS.Count - 2)
                            For i As Integer = 0 To (Employment_JOBS.Count - 5)
                                FTEtmp(i) = Employment_JOBS(i)
                            Next
                            FTEtmp(Employment_JOBS.Count - 4) = Employment_JOBS(Employment_JOBS.Count - 4) + Employment_JOBS(Employment_JOBS.Count - 3)
                            FTEtmp(Employment_JOBS.Count - 3) = Employment_JOBS(Employment_JOBS.Count - 2) + Employment_JOBS(Employment_JOBS.Count - 1)

                        Case GenDataStatus.dataStatusType.TotalGovernment
                            FTEtmp = New Vector(Employment_JOBS.Count - 3)
                            For i As Integer = 0 To (Employment_JOBS.Count - 5)
                                FTEtmp(i) = Employment_JOBS(i)
                            Next
                            FTEtmp(Employment_JOBS.Count - 4) = Employment_JOBS(Employment_JOBS.Count - 4) + Employment_JOBS(Employment_JOBS.Count - 3) + Employment_JOBS(Employment_JOBS.Count - 2) + Employment_JOBS(Employment_JOBS.Count - 1)

                        Case GenDataStatus.dataStatusType.ImputedGov
                            FTEtmp = Employment_JOBS
                        Case Else
                            FTEtmp = Employment_JOBS
                    End Select
                    Return FTEtmp
            End Select

            Return Employment_FTE
        End Get
        Set(value As Vector)
            ' Stores the value on the basis chosen by getFTE_Type, then derives the other basis by
            ' multiplying by the FTE_Ratio member for the current level, which keeps the two
            ' vectors in step. At a level outside the three named, the other vector keeps its old
            ' value. The value is stored as given, and the getter treats it as the full-length
            ' layout.
            Select Case GovAggLevel.getFTE_Type

                Case GenDataStatus.dataEmpStatus.FTE_BASED
                    Employment_FTE = value
                    Select Case GovAggLevel.getAggLevel
                        Case GenDataStatus.dataStatusType.FedStateLocal
                            Employment_JOBS = Employment_FTE * (FTE_Ratio.fte2jobs_ratio_fedstate)
                        Case GenDataStatus.dataStatusType.TotalGovernment

                            Employment_JOBS = Employment_FTE * (FTE_Ratio.fte2jobs_ratio_totalgov)
                        Case GenDataStatus.dataStatusType.ImputedGov
                            Employment_JOBS = Employment_FTE * (FTE_Ratio.fte2jobs_ratio_imputed)
                    End Select

                Case GenDataStatus.dataEmpStatus.JOB_BASED
                    Employment_JOBS = value
                    Select Case GovAggLevel.getAggLevel
                        Case GenDataStatus.dataStatusType.FedStateLocal
                            Employment_FTE = Employment_JOBS * (FTE_Ratio.jobs2fte_ratio_fedstate)
                        Case GenDataStatus.dataStatusType.TotalGovernment
                            Employment_FTE = Employment_JOBS * (FTE_Ratio.jobs2fte_ratio_totalgov)
                        Case GenDataStatus.dataStatusType.ImputedGov
                            Employment_FTE = Employment_JOBS * (FTE_Ratio.jobs2fte_ratio_imputed)
                    End Select

            End Select
        End Set
    End Property

    ''' <summary>
    ''' Regional counterpart of Employment: the same basis selection, folding and ratio-driven
    ''' setter, applied to RegEmployment_FTE and RegEmployment_JOBS.
    ''' </summary>
    Public Property RegEmployment() As Vector
        Get
            Dim RegFTEtmp As New Vector(1)

            Select Case GovAggLevel.getFTE_Type

                Case GenDataStatus.dataEmpStatus.FTE_BASED
                    Select Case GovAggLevel.getAggLevel
                        Case GenDataStatus.dataStatusType.FedStateLocal
                            ' Example with n = 10: 8 entries, 6 = r6+r7 and 7 = r8+r9.
                            RegFTEtmp = New Vector(RegEmployment_FTE.Count - 2)
                            For i As Integer = 0 To (RegEmployment_FTE.Count - 5)
                                RegFTEtmp(i) = RegEmployment_FTE(i)
                            Next
                            RegFTEtmp(RegEmployment_FTE.Count - 4) = RegEmployment_FTE(RegEmployment_FTE.Count - 4) + RegEmployment_FTE(RegEmployment_FTE.Count - 3)
                            RegFTEtmp(RegEmployment_FTE.Count - 3) = RegEmployment_FTE(RegEmployment_FTE.Count - 2) + RegEmployment_FTE(RegEmployment_FTE.Count - 1)

                        Case GenDataStatus.dataStatusType.TotalGovernment
                            ' Example with n = 10: 7 entries, and entry 6 = r6+r7+r8+r9.
                            RegFTEtmp = New Vector(RegEmployment_FTE.Count - 3)
                            For i As Integer = 0 To (RegEmployment_FTE.Count - 5)
                                RegFTEtmp(i) = RegEmployment_FTE(i)
                            Next
                            RegFTEtmp(RegEmployment_FTE.Count - 4) = RegEmployment_FTE(RegEmployment_FTE.Count - 4) + RegEmployment_FTE(RegEmployment_FTE.Count - 3) + RegEmployment_FTE(RegEmployment_FTE.Count - 2) + RegEmployment_FTE(RegEmployment_FTE.Count - 1)

                        Case GenDataStatus.dataStatusType.ImputedGov
                            RegFTEtmp = RegEmployment_FTE
                        Case Else
                            RegFTEtmp = RegEmployment_FTE
                    End Select
                    Return RegFTEtmp
                Case GenDataStatus.dataEmpStatus.JOB_BASED
                    Select Case GovAggLevel.getAggLevel

                        Case GenDataStatus.dataStatusType.FedStateLocal
                            RegFTEtmp = New Vector(RegEmployment_JOBS.Count - 2)
                            For i As Integer = 0 To (RegEmployment_JOBS.Count - 5)
                                RegFTEtmp(i) = RegEmployment_JOBS(i)
                            Next
                            RegFTEtmp(RegEmployment_JOBS.Count - 4) = RegEmployment_JOBS(RegEmployment_JOBS.Count - 4) + RegEmployment_JOBS(RegEmployment_JOBS.Count - 3)
                            RegFTEtmp(RegEmployment_JOBS.Count - 3) = RegEmployment_JOBS(RegEmployment_JOBS.Count - 2) + RegEmployment_JOBS(RegEmployment_JOBS.Count - 1)

                        Case GenDataStatus.dataStatusType.TotalGovernment
                            RegFTEtmp = New Vector(RegEmployment_JOBS.Count - 3)
                            For i As Integer = 0 To (RegEmployment_JOBS.Count - 5)
                                RegFTEtmp(i) = RegEmployment_JOBS(i)
                            Next
                            RegFTEtmp(RegEmployment_JOBS.Count - 4) = RegEmployment_JOBS(RegEmployment_JOBS.Count - 4) + RegEmployment_JOBS(RegEmployment_JOBS.Count - 3) + RegEmployment_JOBS(RegEmployment_JOBS.Count - 2) + RegEmployment_JOBS(RegEmployment_JOBS.Count - 1)

                        Case GenDataStatus.dataStatusType.ImputedGov
                            RegFTEtmp = RegEmployment_JOBS
                        Case Else
                            RegFTEtmp = RegEmployment_JOBS
                    End Select
                    Return RegFTEtmp
            End Select

            Return Employment_FTE
        End Get
        Set(value As Vector)
            ' As in Employment, the value is stored on the chosen basis and the other basis is
            ' derived with the current level's FTE_Ratio member.
            Select Case GovAggLevel.getFTE_Type

                Case GenDataStatus.dataEmpStatus.FTE_BASED
                    RegEmployment_FTE = value
                    Select Case GovAggLevel.getAggLevel
                        Case GenDataStatus.dataStatusType.FedStateLocal
                            RegEmployment_JOBS = RegEmployment_FTE * (FTE_Ratio.fte2jobs_ratio_fedstate)
                        Case GenDataStatus.dataStatusType.TotalGovernment

                            RegEmployment_JOBS = RegEmployment_FTE * (FTE_Ratio.fte2jobs_ratio_totalgov)
                        Case GenDataStatus.dataStatusType.ImputedGov
                            RegEmployment_JOBS = RegEmployment_FTE * (FTE_Ratio.fte2jobs_ratio_imputed)
                    End Select

                Case GenDataStatus.dataEmpStatus.JOB_BASED
                    RegEmployment_JOBS = value
                    Select Case GovAggLevel.getAggLevel
                        Case GenDataStatus.dataStatusType.FedStateLocal
                            RegEmployment_FTE = RegEmployment_JOBS * (FTE_Ratio.jobs2fte_ratio_fedstate)
                        Case GenDataStatus.dataStatusType.TotalGovernment

                            RegEmployment_FTE = RegEmployment_JOBS * (FTE_Ratio.jobs2fte_ratio_totalgov)
                        Case GenDataStatus.dataStatusType.ImputedGov
                            RegEmployment_FTE = RegEmployment_JOBS * (FTE_Ratio.jobs2fte_ratio_imputed)
                    End Select

            End Select
        End Set
    End Property
    ''' <summary>
    ''' Returns value added with components as rows and industries as columns. Unlike the other
    ''' folded tables, it sizes the result from VA_Table itself rather than from the counts, so it
    ''' does not need SetMake to have run. The last four columns are taken as the government
    ''' industries.
    ''' </summary>
    Public Property VA() As Matrix_Lib.Matrix
        Get
            Dim t As New Matrix_Lib.Matrix(0, 0)
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov : t = VA_Table

                Case GenDataStatus.dataStatusType.TotalGovernment
                    ' Example with 10 columns: the result has 7 columns, columns 0-5 are copied
                    ' and column 6 = cols 6+7+8+9.
                    t = New Matrix_Lib.Matrix(VA_Table.NoRows, VA_Table.NoCols - 3)
                    For i As Integer = 0 To (VA_Table.NoRows - 1)
                        For j As Integer = 0 To (VA_Table.NoCols - 5)
                            t(i, j) = VA_Table(i, j)
                        Next
                        t(i, VA_Table.NoCols - 4) = VA_Table(i, VA_Table.NoCols - 4) + VA_Table(i, VA_Table.NoCols - 3) + VA_Table(i, VA_Table.NoCols - 2) + VA_Table(i, VA_Table.NoCols - 1)
                    Next

                Case GenDataStatus.dataStatusType.FedStateLocal
                    ' Example with 10 columns: the result has 8 columns, column 6 = cols 6+7 and
                    ' column 7 = cols 8+9.
                    t = New Matrix_Lib.Matrix(VA_Table.NoRows, VA_Table.NoCols - 2)
                    For i As Integer = 0 To (VA_Table.NoRows - 1)
                        For j As Integer = 0 To (VA_Table.NoCols - 5)
                            t(i, j) = VA_Table(i, j)
                        Next
                        t(i, VA_Table.NoCols - 4) = VA_Table(i, VA_Table.NoCols - 4) + VA_Table(i, VA_Table.NoCols - 3)
                        t(i, VA_Table.NoCols - 3) = VA_Table(i, VA_Table.NoCols - 2) + VA_Table(i, VA_Table.NoCols - 1)
                    Next
                Case Else : t = VA_Table
            End Select

            Return t
        End Get
        Set(value As Matrix_Lib.Matrix)
            VA_Table = value
        End Set
    End Property

    Public Sub CalcAgg()
        Select Case GovAggLevel.getAggLevel
            Case GenDataStatus.dataStatusType.ImputedGov
            Case GenDataStatus.dataStatusType.TotalGovernment
            Case GenDataStatus.dataStatusType.FedStateLocal

        End Select
    End Sub

    ''' <summary>
    ''' Returns the industry header array for the current level; setting the property runs
    ''' setIndHeaders.
    ''' </summary>
    Public Property hdrInd() As String()
        Get
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov
                    Return hdrInd_imputed
                Case GenDataStatus.dataStatusType.TotalGovernment
                    Return hdrInd_total
                Case GenDataStatus.dataStatusType.FedStateLocal
                    Return hdrInd_FedState
                Case Else
                    Return hdrInd_imputed
            End Select
        End Get
        Set(value As String())
            setIndHeaders(value)
        End Set
    End Property

    ''' <summary>
    ''' Keeps the given array as the imputed headers and builds the FedState (n-2) and total (n-3)
    ''' arrays from it, since New String(k) {} makes k+1 elements. Example with 10 headers: headers
    ''' 0-6 are copied into both. The total array's index 6 becomes the government label, and
    ''' FedState's index 6 becomes Federal Government and index 7 State and Local Government.
    ''' </summary>
    Public Sub setIndHeaders(ByRef _h As String())
        hdrInd_imputed = _h

        hdrInd_FedState = New String(hdrInd_imputed.Length - 3) {}
        hdrInd_total = New String(hdrInd_imputed.Length - 4) {}
        For i = 0 To (hdrInd_imputed.Length - 4)
            hdrInd_FedState(i) = hdrInd_imputed(i)
            hdrInd_total(i) = hdrInd_imputed(i)
        Next
        hdrInd_total(hdrInd_imputed.Length - 4) = "Total government nondefense"
        ' A new LicenseDat is created on each call, and under Option Compare Text the "Demo" test
        ' ignores case.
        Dim _InstrucManager As New LicenseDat()
        If _InstrucManager.LicenseType = "Demo" Then
            hdrInd_total(hdrInd_imputed.Length - 4) = "Government"
        End If

        hdrInd_FedState(hdrInd_imputed.Length - 3) = "State and Local Government"
        ' This overwrites the imputed header copied into index n-4.
        hdrInd_FedState(hdrInd_imputed.Length - 4) = "Federal Government"
    End Sub
    ''' <summary>
    ''' Returns the commodity header array for the current level; setting the property runs
    ''' setCommHeaders.
    ''' </summary>
    Public Property hdrComm() As String()
        Get
            Select Case GovAggLevel.getAggLevel
                Case GenDataStatus.dataStatusType.ImputedGov
                    Return hdrComm_Imputed
                Case GenDataStatus.dataStatusType.TotalGovernment
                    Return hdrComm_Total
                Case GenDataStatus.dataStatusType.FedStateLocal
                    Return hdrComm_FedState
                Case Else
                    Return hdrComm_Imputed
            End Select
        End Get
        Set(value As String())
            setCommHeaders(value)
        End Set
    End Property
    ''' <summary>
    ''' Builds FedState (n-2) and total (n-3) commodity header arrays matching the table layout:
    ''' government commodities at n-6..n-3, then two carried at n-2 and n-1. Example with 20
    ''' headers: total gets 0-13, the government label at 14, and headers 18 and 19 at 15 and 16.
    ''' FedState gets 0-13, Federal Government at 14, State and Local Government at 15, and headers
    ''' 18 and 19 at 16 and 17.
    ''' </summary>
    Public Sub setCommHeaders(ByRef _h As String())
        hdrComm_Imputed = _h
        hdrComm_FedState = New String(hdrComm_Imputed.Length - 3) {}
        hdrComm_Total = New String(hdrComm_Imputed.Length - 4) {}
        For i = 0 To (hdrComm_Imputed.Length - 6)
            hdrComm_FedState(i) = hdrComm_Imputed(i)
            hdrComm_Total(i) = hdrComm_Imputed(i)
        Next
        hdrComm_Total(hdrComm_Imputed.Length - 6) = "Total Government"
        hdrComm_Total(hdrComm_Imputed.Length - 6) = "Total government nondefense"
        Dim _InstrucManager As New LicenseDat()
        If _InstrucManager.LicenseType = "Demo" Then
            hdrComm_Total(hdrComm_Imputed.Length - 6) = "Government"
        End If
        ' The two carried commodity headers shift down three places in the total array and two
        ' places in the FedState array, matching the table folding.
        hdrComm_Total(hdrComm_Imputed.Length - 5) = hdrComm_Imputed(hdrComm_Imputed.Length - 2)
        hdrComm_Total(hdrComm_Imputed.Length - 4) = hdrComm_Imputed(hdrComm_Imputed.Length - 1)


        hdrComm_FedState(hdrComm_Imputed.Length - 5) = "State and Local Government"
        hdrComm_FedState(hdrComm_Imputed.Length - 6) = "Federal Government"
        hdrComm_FedState(hdrComm_Imputed.Length - 4) = hdrComm_Imputed(hdrComm_Imputed.Length - 2)
        hdrComm_FedState(hdrComm_Imputed.Length - 3) = hdrComm_Imputed(hdrComm_Imputed.Length - 1)
    End Sub
    ''' <summary>
    ''' Returns the stored array itself, so any change the caller makes to its elements shows up
    ''' here.
    ''' </summary>
    Public Function getCommHeadersFedState() As String()
        Return (hdrComm_FedState)
    End Function
    Public Function getCommHeadersTotal() As String()
        Return (hdrComm_Total)
    End Function

    Public Function getCommHeadersImputed() As String()
        Return (hdrComm_Imputed)
    End Function
    ''' <summary>
    ''' Declared without a return type, so it returns Object holding the imputed industry header
    ''' array.
    ''' </summary>
    Public Function getIndustryHeadersImputed()
        Return (hdrInd_imputed)
    End Function

    ''' <summary>
    ''' Sets the industry counts without a Make table, using the same offsets as SetMake (FedState
    ''' n-2, total n-3); SetUse and the folded getters read these counts.
    ''' </summary>
    Public Sub setCountsInd(ByVal nind As Integer)
        IndustryCount_Imputed = nind
        IndustryCount_FedState = IndustryCount_Imputed - 2
        IndustryCount_Total = IndustryCount_Imputed - 3
    End Sub
    ''' <summary>
    ''' Sets the commodity counts with the same offsets as SetMake (FedState n-2, total n-3), for
    ''' use when no Make table has been stored.
    ''' </summary>
    Public Sub setCountsComm(ByVal ncomm As Integer)
        CommodityCount_Imputed = ncomm
        CommodityCount_FedState = CommodityCount_Imputed - 2
        CommodityCount_Total = CommodityCount_Imputed - 3
    End Sub

    ''' <summary>
    ''' Only the field initializers run: the employment vectors start at length 1 and FTE_Ratio and
    ''' GovAggLevel are new, while the tables, header arrays and counts stay unset.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
