Option Compare Text

''' <summary>
''' Parses the tagged, line-oriented export back into a BEAData object. &lt;parameters&gt; and
''' &lt;headers&gt; must come before &lt;data&gt;, because sizes are used when each &lt;year&gt;
''' starts and headers are copied when it ends.
''' </summary>
Class String2Beadata

    ''' <summary>
    ''' Rebuilt on each call and again for every &lt;year&gt; block.
    ''' </summary>
    Private bd As BEAData
    ''' <summary>
    ''' Set at the end of every String2B call: True after the whole text was walked, False after any
    ''' exception. Check it before using the returned object.
    ''' </summary>
    Public isSuccess As Boolean = False

    ''' <summary>
    ''' Sval is only read, never changed, despite ByRef.
    ''' </summary>
    Public Function String2B(ByRef Sval As String) As BEAData

        ' Replaced by the output of CleanDataString before any parsing. Every index i used below
        ' points into this list of trimmed, non-comment lines, not into the raw text.
        Dim file_lines As New List(Of String)
        ' Holds the version text from a <version> block. It is copied onto a year's summary only
        ' when that year closes. A <version> block placed after some <year> blocks therefore
        ' reaches only the years read after it. With no block at all, every year gets this
        ' variable's initial value.
        Dim tmpValstr As String = ""
        ' -1 marks a size not yet read. It stays -1 if the tag or its value line is missing, and 0
        ' if the value cannot be parsed.
        Dim n_industries As Integer = -1
        ' Sizes U, Y, M, the national PCE vector and each state's PCE vector, and is stored in
        ' N_COMMODITIES. Whatever value it holds when a <year> starts goes straight to those
        ' constructors without any check.
        Dim n_commodities As Integer = -1
        ' Read from the <n_base> tag. It sizes every per-state base-industry vector and is passed
        ' to the StateData constructor, so it must be read before any <statedata> block.
        Dim n_industriesBase As Integer = -1
        ' None of these arrays has an initializer, so each stays Nothing until its block inside
        ' <headers> is read. VB identifiers are not case-sensitive, so spellings used later, such
        ' as hdrIndExpandedGov and indExpandedGovClass, name these same variables.
        Dim hdrfindem() As String, hdrindbase() As String, hdrindadjgov() As String, indbaseclass() As String,
            indadjgovclass() As String, hdrindfedstategov() As String, indfedstategovclass() As String,
            hdrindExpandedGov() As String, indExpandedGovclass() As String, hdrIndTotGov() As String,
            IndTotGovClass() As String, hdrComm() As String, hdrCommAdjGov() As String, hdrCommFedStateLocGov() As String,
            hdrCommTotGov() As String, hdrNoncompImp() As String, hdrScrap() As String, hdrVA() As String, hdrCommExpandedGov() As String
        ' Declared outside the year loop, so a <year> without <DataType> inherits the previous
        ' year's code, or BASE_DATA for the first year.
        Dim dtypeCode As SummaryDat.bcode = SummaryDat.bcode.BASE_DATA
        ' Starts at -1 because every loop increments before it reads. One index is shared by all
        ' nested loops. Each inner loop leaves i on its closing-tag line, and the enclosing loop's
        ' next increment steps past it. With three kept lines, the outer loop reads indexes 0, 1
        ' and 2, then stops because 2 < 2 is false.
        Dim i As Integer = -1
        ' curstr keeps the line's original case; values and header entries are taken from it.
        ' curstr2 is its lower-case copy and is used only for tag tests. Both are updated together
        ' at every step, so they always describe the same line.
        Dim curstr As String = ""
        Dim curstr2 As String = ""
        Try
            ' This object is what gets returned only when no <year> block is found; each <year>
            ' replaces it.
            bd = New BEAData
            ' The summary is created and initialised before any line is read. A text with no
            ' <year> block therefore still returns an object whose worksum exists.
            bd.worksum = New SummaryDat
            bd.worksum.InitSetup()
            ' An empty input gives an empty list. The loop condition -1 < -1 is then false,
            ' nothing is parsed, and isSuccess is still set to True.
            file_lines = CleanDataString(Sval)
            ' The test uses Count - 1 because i is incremented before use. The inner loops make no
            ' bounds check of their own; when they run past the end, the exception handler stops
            ' them.
            While i < file_lines.Count - 1
                i += 1
                ' Top-level lines that match no section tag fall through the Select Case without
                ' effect. Stray text between sections is therefore ignored, one line per pass.
                curstr = file_lines(i)
                curstr2 = curstr.ToLower
                ' Option Compare Text makes Select Case on strings case-insensitive, but
                ' String.Contains is ordinal. Lowering both the line and every tag keeps the
                ' whole-line tests and the Contains tests consistent. Opening tags must be the
                ' entire trimmed line; closing tags only have to appear somewhere in it.
                Select Case curstr2
                    ' A Case Is test compares the whole lowered line with the lowered tag.
                    ' "<version>" matches, but a line such as "<version> 2" does not and is
                    ' skipped as stray text.
                    Case Is = "<version>".ToLower
                        ' The loop test first sees the opening line, then each body step reads the
                        ' next line. If the closing tag never appears, the index runs past the end
                        ' and the exception handler ends the load.
                        While Not curstr2.Contains("</version>".ToLower)
                            ' There is no index check here. The only exits are a line containing
                            ' the closing tag, or an exception from file_lines(i) once i reaches
                            ' Count.
                            i += 1
                            curstr = file_lines(i)
                            curstr2 = curstr.ToLower
                            ' Only lines containing "<value" are used. If there are several, the
                            ' last one wins, and tmpValstr stays empty when there are none.
                            If curstr2.Contains("<value".ToLower) Then
                                ' For example, "<value 1.3>" leaves tmpValstr as "1.3", because
                                ' ExtractString drops the first six characters and then trims the
                                ' space and the closing '>'.
                                tmpValstr = ExtractString(curstr)
                            End If
                        End While
                    ' Inside this section, size tags are found with Contains, so they may carry
                    ' surrounding text, unlike the section tags matched as whole lines.
                    Case Is = "<parameters>".ToLower
                        ' Each pass reads one new line and offers it to the three size tests in
                        ' turn. A line that matches none of them is skipped. If a size tag appears
                        ' twice, it is read again and the later value is kept.
                        While Not curstr2.Contains("</parameters>".ToLower)
                            i += 1
                            curstr = file_lines(i)
                            curstr2 = curstr.ToLower
                            'Catches everything in the Parameters tag
                            If curstr2.Contains("<n_industries>".ToLower) Then
                                ' The value is expected on the line directly after its tag. After
                                ' it is consumed, the checks below test that value line, which
                                ' holds no size tag, so each tag is handled once.
                                i += 1
                                curstr = file_lines(i)
                                curstr2 = curstr.ToLower
                                ' If the line after the tag lacks "<value", n_industries keeps its
                                ' earlier value, and the consumed line is still tested against the
                                ' next two tags in the same pass. When this tag is the last entry,
                                ' the consumed line can be </parameters> itself, which then ends
                                ' the loop.
                                If curstr2.Contains("<value".ToLower) Then
                                    ' ExtractInt gives 0 for text that is not a plain integer.
                                    ' "<value 12>" sets 12, while "<value twelve>" sets 0, and
                                    ' both count as a read size.
                                    n_industries = ExtractInt(curstr)
                                End If
                            End If
                            ' After <n_industries> consumes its value line, this test sees that
                            ' value line and not the following tag. n_commodities is therefore
                            ' picked up on a later pass of the loop.
                            If curstr2.Contains("<n_commodities>".ToLower) Then
                                i += 1
                                curstr = file_lines(i)
                                curstr2 = curstr.ToLower
                                If curstr2.Contains("<value".ToLower) Then
                                    n_commodities = ExtractInt(curstr)
                                End If
                            End If

                            ' Same tag-then-value pattern as the two sizes above. This count is
                            ' what later sizes the per-state base vectors and is passed to
                            ' StateData.
                            If curstr2.Contains("<n_base>".ToLower) Then
                                i += 1
                                curstr = file_lines(i)
                                curstr2 = curstr.ToLower
                                If curstr2.Contains("<value".ToLower) Then
                                    n_industriesBase = ExtractInt(curstr)
                                End If
                            End If

                        End While
                    ' The header arrays are read once and reused by every <year> later in the
                    ' file.
                    Case Is = "<headers>".ToLower
                        ' Unlike <parameters>, the header tags inside this section are matched as
                        ' whole lines by the nested Select Case, so a tag line with extra text is
                        ' not recognised.
                        While Not curstr2.Contains("</headers>".ToLower)
                            i += 1
                            curstr = file_lines(i)
                            curstr2 = curstr.ToLower
                            ' Header tags are compared as whole lines. Unknown tags fall to Case
                            ' Else, and their contents are walked over one line per pass.
                            Select Case curstr2
                                Case Is = "<hdrfindem>".ToLower
                                    ' Every line up to the closing tag becomes one header entry,
                                    ' kept verbatim after trimming. An empty block gives a
                                    ' zero-length array; a missing block leaves the variable
                                    ' Nothing.
                                    Dim hdrfindemArr As New ArrayList
                                    ' The opening tag line is stepped over before the loop, so it
                                    ' is never stored as a header entry. At year close this array
                                    ' becomes bd.hdrFinDem.
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrfindem>".ToLower)
                                        ' Entries keep the original case taken from curstr. Any
                                        ' line that contains the closing tag text ends the block
                                        ' and is not stored, so no entry can contain that text.
                                        hdrfindemArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    ' ArrayList.ToArray(Type) returns an array of element type
                                    ' String, which is assigned to hdrfindem. A second <hdrfindem>
                                    ' block replaces the first rather than adding to it.
                                    hdrfindem = hdrfindemArr.ToArray(GetType(String))
                                ' The tag name differs from the variable: <hdrind> fills
                                ' hdrindbase, which becomes bd.NTables.hdrIndBase. The closing
                                ' test cannot be fooled by "</hdrindadjgov>", because "</hdrind>"
                                ' needs '>' right after "hdrind".
                                Case Is = "<hdrind>".ToLower
                                    Dim hdrindbaseArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrind>".ToLower)
                                        hdrindbaseArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrindbase = hdrindbaseArr.ToArray(GetType(String))

                                ' <indclassification> fills indbaseclass, which becomes
                                ' bd.IndBaseClass when each year closes.
                                Case Is = "<indclassification>".ToLower
                                    Dim indbaseclassArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</indclassification>".ToLower)
                                        indbaseclassArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    indbaseclass = indbaseclassArr.ToArray(GetType(String))

                                ' Fills hdrindadjgov, which is stored as bd.NTables.hdrIndAdjGov.
                                Case Is = "<hdrindadjgov>".ToLower
                                    Dim hdrindadjgovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrindadjgov>".ToLower)
                                        hdrindadjgovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrindadjgov = hdrindadjgovArr.ToArray(GetType(String))

                                ' Fills indadjgovclass, which is stored as bd.IndAdjGovClass.
                                Case Is = "<indadjgovclass>".ToLower
                                    Dim indadjgovclassArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</indadjgovclass>".ToLower)
                                        indadjgovclassArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    indadjgovclass = indadjgovclassArr.ToArray(GetType(String))

                                ' The tag says fedstatelocgov, but the variable is
                                ' hdrindfedstategov. It ends up in
                                ' bd.NTables.hdrIndFedStateLocGov.
                                Case Is = "<hdrindfedstatelocgov>".ToLower
                                    Dim hdrindfedstategovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrindfedstatelocgov>".ToLower)
                                        hdrindfedstategovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrindfedstategov = hdrindfedstategovArr.ToArray(GetType(String))

                                ' Fills indfedstategovclass, which is stored as
                                ' bd.IndFedStateLocGovClass.
                                Case Is = "<indfedstatelocgovclass>".ToLower
                                    Dim indfedstategovclassArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</indfedstatelocgovclass>".ToLower)
                                        indfedstategovclassArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    indfedstategovclass = indfedstategovclassArr.ToArray(GetType(String))
                                ' Assigns the variable declared above as hdrindExpandedGov. It is
                                ' stored as bd.NTables.hdrIndExpandedGov.
                                Case Is = "<hdrindexpandedgov>".ToLower
                                    Dim hdrExpandedGovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrindexpandedgov>".ToLower)
                                        hdrExpandedGovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrIndExpandedGov = hdrExpandedGovArr.ToArray(GetType(String))

                                ' Fills the variable declared as indExpandedGovclass, which is
                                ' stored as bd.IndExpandedGovClass.
                                Case Is = "<indexpandedgovclass>".ToLower
                                    Dim indExpandedGovClassArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</indexpandedgovclass>".ToLower)
                                        indExpandedGovClassArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    indExpandedGovClass = indExpandedGovClassArr.ToArray(GetType(String))

                                ' Lowering both sides keeps this mixed-case tag matchable; the
                                ' same holds for the other mixed-case tags below.
                                Case Is = "<hdrIndTotGov>".ToLower
                                    Dim hdrindtotgovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrIndTotGov>".ToLower)
                                        hdrindtotgovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrIndTotGov = hdrindtotgovArr.ToArray(GetType(String))

                                ' The local variable has the same name as the BEAData member it is
                                ' later copied into, bd.IndTotGovClass.
                                Case Is = "<IndTotGovClass>".ToLower
                                    Dim indtotgovclassArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</IndTotGovClass>".ToLower)
                                        indtotgovclassArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    IndTotGovClass = indtotgovclassArr.ToArray(GetType(String))



                                ' <hdrComm> fills hdrComm, which is stored as the base commodity
                                ' headers, bd.hdrCommBase. "</hdrCommAdjGov>" does not end this
                                ' block, because the closing test needs '>' right after "hdrcomm".
                                Case Is = "<hdrComm>".ToLower
                                    Dim hdrcommArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrComm>".ToLower)
                                        hdrcommArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrComm = hdrcommArr.ToArray(GetType(String))

                                ' Stored as bd.hdrCommAdjGov when each year closes.
                                Case Is = "<hdrCommAdjGov>".ToLower
                                    Dim hdrcommAdjgovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrCommAdjGov>".ToLower)
                                        hdrcommAdjgovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrCommAdjGov = hdrcommAdjgovArr.ToArray(GetType(String))

                                ' Stored as bd.hdrCommFedStateLocGov.
                                Case Is = "<hdrCommFedStateLocGov>".ToLower
                                    Dim hdrcommFedStateLocGovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrCommFedStateLocGov>".ToLower)
                                        hdrcommFedStateLocGovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrCommFedStateLocGov = hdrcommFedStateLocGovArr.ToArray(GetType(String))

                                ' Stored as bd.hdrCommExpandedGov.
                                Case Is = "<hdrCommExpandedGov>".ToLower
                                    Dim hdrcommExpandedGovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrCommExpandedGov>".ToLower)
                                        hdrcommExpandedGovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrCommExpandedGov = hdrcommExpandedGovArr.ToArray(GetType(String))

                                ' Stored as bd.hdrCommTotGov.
                                Case Is = "<hdrCommTotGov>".ToLower
                                    Dim hdrcommtotgovArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrCommTotGov>".ToLower)
                                        hdrcommtotgovArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrCommTotGov = hdrcommtotgovArr.ToArray(GetType(String))

                                ' Stored as bd.hdrNoncompImp.
                                Case Is = "<hdrNoncompImp>".ToLower
                                    Dim hdrNoncompImpArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrNoncompImp>".ToLower)
                                        hdrNoncompImpArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrNoncompImp = hdrNoncompImpArr.ToArray(GetType(String))

                                ' Stored as bd.hdrScrap.
                                Case Is = "<hdrScrap>".ToLower
                                    Dim hdrScrapArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrScrap>".ToLower)
                                        hdrScrapArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrScrap = hdrScrapArr.ToArray(GetType(String))

                                ' Stored as bd.hdrVA. Because of the Select Case order, it is the
                                ' last known header tag tested.
                                Case Is = "<hdrVA>".ToLower
                                    Dim hdrVAArr As New ArrayList
                                    i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    While Not curstr2.Contains("</hdrVA>".ToLower)
                                        hdrVAArr.Add(curstr)
                                        i += 1 : curstr = file_lines(i) : curstr2 = curstr.ToLower
                                    End While
                                    hdrVA = hdrVAArr.ToArray(GetType(String))

                                ' Unknown lines, including the contents of unknown blocks, are
                                ' passed over one per pass. A line inside such a block that
                                ' exactly equals a known header tag would still open that header
                                ' block.
                                Case Else
                            End Select
                        End While
                    ' Everything between <data> and </data> is scanned for <year>; other lines at
                    ' this level are skipped.
                    Case Is = "<data>".ToLower
                        ' Like the other section loops, this one needs its closing tag. A file
                        ' without </data> runs off the end of the list and lands in the exception
                        ' handler, after the years already read have been built.
                        While Not curstr2.Contains("</data>".ToLower)
                            i += 1
                            curstr = file_lines(i)
                            curstr2 = curstr.ToLower
                            ' Each <year> block builds a complete BEAData from scratch. Its tables
                            ' are sized from the parameters read earlier, so they must already be
                            ' known here.
                            If curstr2.Contains("<year>".ToLower) Then
                                Dim yr As String = ""
                                ' All tables for the year are allocated here, before any content
                                ' is read, using the sizes known at this moment. A table block
                                ' that is missing from the file leaves its table as the
                                ' constructor created it.
                                Dim N As New Matrix_Lib.Matrix(n_industries, n_commodities)
                                ' U has commodities as rows and industries as columns, the reverse
                                ' of N.
                                Dim U As New Matrix_Lib.Matrix(n_commodities, n_industries)
                                ' V has exactly three rows, and <tableVA> lines fill rows 0, 1 and
                                ' 2 in file order.
                                Dim V As New Matrix_Lib.Matrix(3, n_industries)
                                ' Final demand is fixed at ten columns, independent of any header
                                ' count.
                                Dim Y As New Matrix_Lib.Matrix(n_commodities, 10)
                                ' A one-row matrix rather than a vector, so imports are written as
                                ' M(0, j).
                                Dim M As New Matrix_Lib.Matrix(1, n_commodities)
                                ' PCE, E and FTE are sized from the parameters, while A below has
                                ' a fixed size.
                                Dim PCE As New Matrix_Lib.Vector(n_commodities)
                                Dim E As New Matrix_Lib.Vector(n_industries)
                                Dim FTE As New Matrix_Lib.Vector(n_industries)
                                ' A is fixed at 72 entries whatever the parameters say.
                                Dim A As New Matrix_Lib.Vector(72)
                                ' These four hold one number each, and only element 0 is ever
                                ' written.
                                Dim PI As New Matrix_Lib.Vector(1)
                                Dim DI As New Matrix_Lib.Vector(1)
                                Dim TFE_2005 As New Matrix_Lib.Vector(1)
                                Dim TSLE_2008 As New Matrix_Lib.Vector(1)
                                ' This step consumes the line after <year> whether or not it is a
                                ' value line. The year loop below increments before testing, so a
                                ' tag placed directly after <year>, where the value should be, is
                                ' never seen.
                                i += 1
                                curstr = file_lines(i)
                                curstr2 = curstr.ToLower
                                ' The year value must be on the line directly after <year>;
                                ' otherwise yr stays empty.
                                If curstr2.Contains("<value".ToLower) Then
                                    yr = ExtractString(curstr)
                                End If
                                ' This replaces any BEAData built for an earlier <year>. When
                                ' there are several years, only the last one is returned.
                                bd = New BEAData
                                ' Each year gets a fresh summary, so label, timestamp, region and
                                ' regionalisation text do not carry over from an earlier year.
                                ' Only dtypeCode, tmpValstr and the header arrays carry over,
                                ' because they are locals of this method.
                                Dim tmpsum As New SummaryDat
                                tmpsum.InitSetup()
                                bd.worksum = tmpsum
                                ' Every year is loaded at the imputed-government aggregation
                                ' level, set before any table is assigned.
                                bd.GovernmentAggStatus.setAggLevel(GenDataStatus.dataStatusType.ImputedGov)
                                ' Set on every year's summary before any of that year's fields are
                                ' read.
                                bd.worksum.notFirstRead = True
                                ' All lines up to </year> belong to this year's object, and
                                ' unrecognised lines are skipped.
                                While Not curstr2.Contains("</year>".ToLower)
                                    ' If a nested block lacks its own closing tag, its loop reads
                                    ' past </year> and everything after it, and only the exception
                                    ' at the end of the list stops it.
                                    i += 1
                                    curstr = file_lines(i)
                                    curstr2 = curstr.ToLower
                                    ' These are separate If blocks, not ElseIf. Each inner loop
                                    ' stops on its closing tag, which none of the later checks
                                    ' match, so at most one field is handled per pass.
                                    If curstr2.Contains("<DataLabel>".ToLower) Then
                                        While Not curstr2.Contains("</DataLabel>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            ' Each non-closing line overwrites the label, so in a
                                            ' multi-line block only the last line is kept. The
                                            ' single-value fields below behave the same way.
                                            If Not curstr2.Contains("</DataLabel>".ToLower) Then bd.worksum.DataLabel = curstr
                                        End While
                                    End If
                                    ' If the block holds no lines between its tags, TryParse never
                                    ' runs, and dtypeCode keeps the previous year's code, or
                                    ' BASE_DATA for the first year.
                                    If curstr2.Contains("<DataType>".ToLower) Then
                                        While Not curstr2.Contains("</DataType>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            If Not curstr2.Contains("</DataType>".ToLower) Then
                                                ' TryParse writes back into the enum variable. A
                                                ' non-numeric line sets it to 0 rather than keeping
                                                ' the earlier code.
                                                Integer.TryParse(curstr, dtypeCode)
                                            End If
                                        End While
                                    End If
                                    ' The timestamp is stored as text, with no date parsing.
                                    If curstr2.Contains("<TimeStamp>".ToLower) Then
                                        While Not curstr2.Contains("</TimeStamp>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            If Not curstr2.Contains("</TimeStamp>".ToLower) Then bd.worksum.DataTimeStamp = curstr
                                        End While
                                    End If
                                    ' The national block's choice between RegEmployment_JOBS and
                                    ' Employment_JOBS reads this field when </national> is
                                    ' reached. For that choice to see this year's setting, the
                                    ' block must come before <national>.
                                    If curstr2.Contains("<IsRegionalized>".ToLower) Then
                                        While Not curstr2.Contains("</IsRegionalized>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            ' This text is later tested with Contains("Yes"),
                                            ' which is case-sensitive. Only a value containing
                                            ' "Yes" with that capitalisation is treated as
                                            ' regionalized.
                                            If Not curstr2.Contains("</IsRegionalized>".ToLower) Then bd.worksum.dataregionalized = curstr
                                        End While
                                    End If
                                    ' The regionalisation method is stored verbatim in regmethod.
                                    ' "<RegionalizationMethod>" does not contain "<region>",
                                    ' because the character after "region" is 'a', not '>', so
                                    ' this tag and <Region> cannot trigger each other.
                                    If curstr2.Contains("<RegionalizationMethod>".ToLower) Then
                                        While Not curstr2.Contains("</RegionalizationMethod>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            If Not curstr2.Contains("</RegionalizationMethod>".ToLower) Then bd.worksum.regmethod = curstr
                                        End While
                                    End If
                                    ' The region text is stored verbatim in regby, and the last
                                    ' line of the block wins.
                                    If curstr2.Contains("<Region>".ToLower) Then
                                        While Not curstr2.Contains("</Region>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            If Not curstr2.Contains("</Region>".ToLower) Then bd.worksum.regby = curstr
                                        End While
                                    End If

                                    ' The national tables fill the locals created at <year>. They
                                    ' reach bd only after </year>, except employment and the FTE
                                    ' ratio, which are set when this section closes.
                                    If curstr2.Contains("<national>".ToLower) Then
                                        While Not curstr2.Contains("</national>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            ' Table tags are compared as whole lines. Rows split
                                            ' on tabs only, except the FTE ratio and the
                                            ' single-value tables, which also split on spaces.
                                            Select Case curstr2
                                                Case Is = "<tableVA>".ToLower
                                                    ' c is the row of V written by the current line,
                                                    ' counted from the first data line of this block.
                                                    Dim c As Integer = 0
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableVA>".ToLower)
                                                        ' Row c of V takes the parsed fields in column
                                                        ' order; dropped non-numeric fields shift later
                                                        ' values left.
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        ' If a line yields no numbers, this For does
                                                        ' nothing, but c still advances, leaving that row of
                                                        ' V as it was constructed.
                                                        For j As Integer = 0 To tmparr.Length - 1
                                                            ' For example, a second data line of
                                                            ' "10<TAB>20<TAB>30" writes V(1,0)=10, V(1,1)=20 and
                                                            ' V(1,2)=30.
                                                            V(c, j) = tmparr(j)
                                                        Next
                                                        c += 1
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                ' Every line writes from index 0, so with more than
                                                ' one line only the last line's values remain. The
                                                ' import, PCE, employment and FTE ratio blocks below
                                                ' work the same way.
                                                Case Is = "<a>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</a>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        ' GetUpperBound(0) equals Length - 1 for these
                                                        ' one-dimensional arrays, so both loop styles used
                                                        ' in this section cover every parsed value.
                                                        For j As Integer = 0 To tmparr.GetUpperBound(0)
                                                            ' Entry j gets the j-th number parsed from the line,
                                                            ' whatever n_industries or n_commodities are.
                                                            A(j) = tmparr(j)
                                                        Next
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                ' Each line is one commodity row of U, with columns
                                                ' by industry; the row counter starts at 0 for each
                                                ' block.
                                                Case Is = "<tableUse>".ToLower
                                                    Dim c As Integer = 0
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableUse>".ToLower)
                                                        ' Only tabs separate fields here. Numbers separated
                                                        ' by spaces stay in one field, and StrArr_2_DblArr
                                                        ' drops that field if it does not parse as a whole.
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        For j As Integer = 0 To tmparr.GetUpperBound(0)
                                                            ' For example, a first data line of "3<TAB>4" sets
                                                            ' U(0,0)=3 and U(0,1)=4. Entries not covered by any
                                                            ' line keep their constructed values.
                                                            U(c, j) = tmparr(j)
                                                        Next
                                                        c += 1
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                ' Make is industries by commodities, the transposed
                                                ' layout of Use; rows fill in file order.
                                                Case Is = "<tableMake>".ToLower
                                                    Dim c As Integer = 0
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableMake>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        For j As Integer = 0 To tmparr.Length - 1
                                                            ' Row c of N is an industry, and column j is a
                                                            ' commodity. The matrix is handed to
                                                            ' bd.NTables.SetMake when the year closes.
                                                            N(c, j) = tmparr(j)
                                                        Next
                                                        c += 1
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                ' One line per commodity row of Y. A line with fewer
                                                ' than ten numbers leaves its remaining columns as
                                                ' constructed.
                                                Case Is = "<tableFinDem>".ToLower
                                                    Dim c As Integer = 0
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableFinDem>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        For j As Integer = 0 To tmparr.Length - 1
                                                            Y(c, j) = tmparr(j)
                                                        Next
                                                        c += 1
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tableImp>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableImp>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        For j As Integer = 0 To tmparr.GetUpperBound(0)
                                                            ' Imports are held in the single row 0 of M.
                                                            M(0, j) = tmparr(j)
                                                        Next
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tablePCE>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tablePCE>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        For j As Integer = 0 To tmparr.GetUpperBound(0)
                                                            ' The national PCE vector is stored as
                                                            ' bd.NTables.PCE when the year closes.
                                                            PCE(j) = tmparr(j)
                                                        Next
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tableEmployment>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableEmployment>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab}, StringSplitOptions.None))
                                                        For j As Integer = 0 To tmparr.GetUpperBound(0)
                                                            ' E is the jobs vector. It is used for the
                                                            ' employment choice, for setupFTE, and for the FTE
                                                            ' employment products when the year closes.
                                                            E(j) = tmparr(j)
                                                        Next
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tableFTE_Ratio>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableFTE_Ratio>".ToLower)
                                                        ' Spaces are accepted as separators here as well as
                                                        ' tabs.
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                        For j As Integer = 0 To tmparr.GetUpperBound(0)
                                                            ' These ratios are paired with E in setupFTE, both
                                                            ' at the end of this section and again after
                                                            ' </year>.
                                                            FTE(j) = tmparr(j)
                                                        Next
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tablePersonalIncome>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tablePersonalIncome>".ToLower)
                                                        ' Because spaces also split fields, a run of spaces
                                                        ' produces empty fields, which StrArr_2_DblArr
                                                        ' drops.
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                        ' Only the first number of each line is kept, and
                                                        ' the last line wins.
                                                        PI(0) = tmparr(0)
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tableDisposableIncome>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableDisposableIncome>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                        ' A line that parses to no numbers makes tmparr
                                                        ' empty. tmparr(0) then throws, which ends the whole
                                                        ' load in the handler.
                                                        DI(0) = tmparr(0)
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tableTotFedExp_2005>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableTotFedExp_2005>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                        ' Stored as bd.TotFedExp_2005 when the year closes.
                                                        TFE_2005(0) = tmparr(0)
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                Case Is = "<tableTotSLExp_2008>".ToLower
                                                    Dim tmparr() As Double
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower
                                                    While Not curstr2.Contains("</tableTotSLExp_2008>".ToLower)
                                                        tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                        ' Stored as bd.TotSLExp_2008 when the year closes.
                                                        TSLE_2008(0) = tmparr(0)
                                                        i += 1
                                                        curstr = file_lines(i)
                                                        curstr2 = curstr.ToLower
                                                    End While

                                                ' Any other line in the national block is skipped,
                                                ' including the rows of unknown table blocks.
                                                Case Else
                                            End Select

                                        End While
                                        ' This decides whether E is stored as regional or national
                                        ' jobs. The same choice is repeated after the year block.
                                        If bd.worksum.dataregionalized.Contains("Yes") Then
                                            bd.NTables.RegEmployment_JOBS = E
                                        Else
                                            bd.NTables.Employment_JOBS = E
                                        End If
                                        ' The FTE ratio for this year is set up here, at the end
                                        ' of the national block, from the ratios and the jobs
                                        ' vector. StateSetup further down receives it, so
                                        ' <national> must come before <statedata> inside a year.
                                        bd.NTables.FTE_Ratio.setupFTE(FTE, E)
                                    End If 'National Data

                                    ' Each state is added to bd.RegStateData as soon as its
                                    ' </state> is reached.
                                    If curstr2.Contains("<statedata>".ToLower) Then
                                        ' States are built and added in file order, each at its
                                        ' own </state>. "<statedata>" does not match the "<state>"
                                        ' test, because the character after "state" is 'd', not
                                        ' '>'.
                                        While Not curstr2.Contains("</statedata>".ToLower)
                                            i += 1
                                            curstr = file_lines(i)
                                            curstr2 = curstr.ToLower
                                            ' All per-state vectors are created fresh for each
                                            ' state. The FedStateGov vectors hold 2 entries,
                                            ' ImpGov 4, SummaryGov 1, and the Base vectors
                                            ' n_industriesBase.
                                            If curstr2.Contains("<state>".ToLower) Then
                                                ' If no value line follows <state>, stname keeps
                                                ' this initial value, and the state is added under
                                                ' it.
                                                Dim stname As String = ""
                                                ' Only element 0 of these one-element vectors is
                                                ' passed on to StateData.
                                                Dim PI_Reg As New Matrix_Lib.Vector(1)
                                                Dim DI_Reg As New Matrix_Lib.Vector(1)
                                                Dim TFE_2005_Reg As New Matrix_Lib.Vector(1)
                                                Dim TSLE_2008_Reg As New Matrix_Lib.Vector(1)
                                                ' E_Reg and FTE_Reg are filled together by
                                                ' <stateEmploymentBase>, one entry per line.
                                                Dim E_Reg As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim FTE_Reg As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim E_FedStateGov_Reg As New Matrix_Lib.Vector(2)
                                                Dim E_FedStateGov_Reg_flag As New Matrix_Lib.Vector(2)
                                                Dim E_ImpGov_Reg As New Matrix_Lib.Vector(4)
                                                Dim E_ImpGov_Reg_flag As New Matrix_Lib.Vector(4)
                                                Dim E_SummaryGov_Reg As New Matrix_Lib.Vector(1)
                                                Dim E_SummaryGov_Reg_flag As New Matrix_Lib.Vector(1)
                                                Dim GOS_FedStateGov_Reg As New Matrix_Lib.Vector(2)
                                                Dim GOS_FedStateGov_Reg_flag As New Matrix_Lib.Vector(2)
                                                Dim GOS_ImpGov_Reg As New Matrix_Lib.Vector(4)
                                                Dim GOS_ImpGov_Reg_flag As New Matrix_Lib.Vector(4)
                                                Dim GOS_SummaryGov_Reg As New Matrix_Lib.Vector(1)
                                                Dim GOS_SummaryGov_Reg_flag As New Matrix_Lib.Vector(1)
                                                Dim GOS_Base_Reg As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim GOS_Base_Reg_flag As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim EC_FedStateGov_Reg As New Matrix_Lib.Vector(2)
                                                Dim EC_FedStateGov_Reg_flag As New Matrix_Lib.Vector(2)
                                                Dim EC_ImpGov_Reg As New Matrix_Lib.Vector(4)
                                                Dim EC_ImpGov_Reg_flag As New Matrix_Lib.Vector(4)
                                                Dim EC_SummaryGov_Reg As New Matrix_Lib.Vector(1)
                                                Dim EC_SummaryGov_Reg_flag As New Matrix_Lib.Vector(1)
                                                Dim EC_Base_Reg As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim EC_Base_Reg_flag As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim GDP_FedStateGov_Reg As New Matrix_Lib.Vector(2)
                                                Dim GDP_FedStateGov_Reg_flag As New Matrix_Lib.Vector(2)
                                                Dim GDP_ImpGov_Reg As New Matrix_Lib.Vector(4)
                                                Dim GDP_ImpGov_Reg_flag As New Matrix_Lib.Vector(4)
                                                Dim GDP_SummaryGov_Reg As New Matrix_Lib.Vector(1)
                                                Dim GDP_SummaryGov_Reg_flag As New Matrix_Lib.Vector(1)
                                                Dim GDP_Base_Reg As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim GDP_Base_Reg_flag As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim T_FedStateGov_Reg As New Matrix_Lib.Vector(2)
                                                Dim T_FedStateGov_Reg_flag As New Matrix_Lib.Vector(2)
                                                Dim T_ImpGov_Reg As New Matrix_Lib.Vector(4)
                                                Dim T_ImpGov_Reg_flag As New Matrix_Lib.Vector(4)
                                                Dim T_SummaryGov_Reg As New Matrix_Lib.Vector(1)
                                                Dim T_SummaryGov_Reg_flag As New Matrix_Lib.Vector(1)
                                                Dim T_Base_Reg As New Matrix_Lib.Vector(n_industriesBase)
                                                Dim T_Base_Reg_flag As New Matrix_Lib.Vector(n_industriesBase)
                                                ' One entry per commodity, filled by <statePCE>.
                                                Dim PCE_reg_state As New Matrix_Lib.Vector(n_commodities)
                                                i += 1
                                                curstr = file_lines(i)
                                                curstr2 = curstr.ToLower
                                                ' The state name must be on the line right after
                                                ' <state>. It is also the key under which the state
                                                ' is added.
                                                If curstr2.Contains("<value".ToLower) Then
                                                    stname = ExtractString(curstr)
                                                End If

                                                ' Sub-blocks may come in any order, and unknown tags
                                                ' are skipped. A missing sub-block leaves its
                                                ' vectors as they were created.
                                                While Not curstr2.Contains("</state>".ToLower)
                                                    i += 1
                                                    curstr = file_lines(i)
                                                    curstr2 = curstr.ToLower

                                                    ' Whole-line matching again. Each Case reads rows
                                                    ' until its own closing tag, and the closing line is
                                                    ' then seen by the </state> test.
                                                    Select Case curstr2
                                                        Case Is = "<statePersonalIncome>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</statePersonalIncome>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' The last line wins. A line with no numbers makes
                                                                ' tmparr(0) throw.
                                                                PI_Reg(0) = tmparr(0)
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateDisposableIncome>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateDisposableIncome>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Same single-value pattern. The result becomes the
                                                                ' state's DisposableIncome.
                                                                DI_Reg(0) = tmparr(0)
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateTotFedExp>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateTotFedExp>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' The result becomes the state's TotFedExp.
                                                                TFE_2005_Reg(0) = tmparr(0)
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateTotSLEExp>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateTotSLEExp>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' The result becomes the state's TotSLEExp.
                                                                TSLE_2008_Reg(0) = tmparr(0)
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateEmploymentBase>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateEmploymentBase>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Each line holds jobs in the first column and FTE
                                                                ' in the second, one line per base industry. A line
                                                                ' with fewer than two numbers throws and aborts the
                                                                ' load.
                                                                E_Reg(c) = tmparr(0)
                                                                FTE_Reg(c) = tmparr(1)
                                                                ' Line k fills industry k. For example, a third line
                                                                ' of "120 115" sets E_Reg(2)=120 and FTE_Reg(2)=115.
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateEmploymentFedStateGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateEmploymentFedStateGov>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Each line is a value followed by its flag, and
                                                                ' line c fills entry c; the vector was sized 2.
                                                                E_FedStateGov_Reg(c) = tmparr(0)
                                                                E_FedStateGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateEmploymentImputedGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateEmploymentImputedGov>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Four imputed-government entries, one per line,
                                                                ' each line holding a value and then its flag.
                                                                E_ImpGov_Reg(c) = tmparr(0)
                                                                E_ImpGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateEmploymentTotalGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateEmploymentTotalGov>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' This block indexes by the line counter, unlike the
                                                                ' EC total block, which always writes entry 0.
                                                                E_SummaryGov_Reg(c) = tmparr(0)
                                                                E_SummaryGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateECBase>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateECBase>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' One line per base industry, giving the
                                                                ' compensation value and its flag.
                                                                EC_Base_Reg(c) = tmparr(0)
                                                                EC_Base_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateECFedStateGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateECFedStateGov>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Two entries, filled from the first two lines in
                                                                ' order.
                                                                EC_FedStateGov_Reg(c) = tmparr(0)
                                                                EC_FedStateGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateECImputedGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            Dim tmparr() As Double
                                                            While Not curstr2.Contains("</stateECImputedGov>".ToLower)
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Four entries, filled from the lines in order.
                                                                EC_ImpGov_Reg(c) = tmparr(0)
                                                                EC_ImpGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateECTotalGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateECTotalGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Every line writes entry 0, so the last line's
                                                                ' value and flag are the ones kept.
                                                                EC_SummaryGov_Reg(0) = tmparr(0)
                                                                EC_SummaryGov_Reg_flag(0) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While

                                                        Case Is = "<stateTBase>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateTBase>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' One line per base industry, with a value and a
                                                                ' flag.
                                                                T_Base_Reg(c) = tmparr(0)
                                                                T_Base_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateTFedStateGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateTFedStateGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Two entries, one per line.
                                                                T_FedStateGov_Reg(c) = tmparr(0)
                                                                T_FedStateGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateTImputedGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateTImputedGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Four entries, one per line.
                                                                T_ImpGov_Reg(c) = tmparr(0)
                                                                T_ImpGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateTTotalGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateTTotalGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' The entry follows the line counter, so one line is
                                                                ' expected, matching the size-1 vector.
                                                                T_SummaryGov_Reg(c) = tmparr(0)
                                                                T_SummaryGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While

                                                        Case Is = "<stateGOSBase>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGOSBase>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' One line per base industry, with a value and a
                                                                ' flag.
                                                                GOS_Base_Reg(c) = tmparr(0)
                                                                GOS_Base_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateGOSFedStateGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGOSFedStateGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Two entries, one per line.
                                                                GOS_FedStateGov_Reg(c) = tmparr(0)
                                                                GOS_FedStateGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateGOSImputedGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGOSImputedGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Four entries, one per line.
                                                                GOS_ImpGov_Reg(c) = tmparr(0)
                                                                GOS_ImpGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateGOSTotalGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGOSTotalGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Like the T total block, this indexes by the line
                                                                ' counter, so a single line is expected for the
                                                                ' one-entry vector.
                                                                GOS_SummaryGov_Reg(c) = tmparr(0)
                                                                GOS_SummaryGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While

                                                        Case Is = "<stateGDPBase>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGDPBase>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' One line per base industry, with a value and a
                                                                ' flag.
                                                                GDP_Base_Reg(c) = tmparr(0)
                                                                GDP_Base_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateGDPFedStateGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGDPFedStateGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Two entries, one per line.
                                                                GDP_FedStateGov_Reg(c) = tmparr(0)
                                                                GDP_FedStateGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateGDPImputedGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGDPImputedGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Four entries, one per line.
                                                                GDP_ImpGov_Reg(c) = tmparr(0)
                                                                GDP_ImpGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<stateGDPTotalGov>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower
                                                            While Not curstr2.Contains("</stateGDPTotalGov>".ToLower)
                                                                Dim tmparr() As Double
                                                                tmparr = StrArr_2_DblArr(curstr.Split({vbTab, " "}, StringSplitOptions.None))
                                                                ' Indexed by the line counter and sized 1, so one
                                                                ' line is expected.
                                                                GDP_SummaryGov_Reg(c) = tmparr(0)
                                                                GDP_SummaryGov_Reg_flag(c) = tmparr(1)
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                        Case Is = "<statePCE>".ToLower
                                                            Dim c As Integer = 0
                                                            i += 1
                                                            curstr = file_lines(i)
                                                            curstr2 = curstr.ToLower

                                                            While Not curstr2.Contains("</statePCE>".ToLower)
                                                                ' Unlike every other table, each line is read with
                                                                ' Double.Parse, one number per line and one line per
                                                                ' commodity. A non-numeric line throws and ends the
                                                                ' whole load instead of being skipped.
                                                                Dim d As Double = Double.Parse(curstr2)
                                                                ' Line c fills commodity c. For example, a third
                                                                ' line of "2.5" sets PCE_reg_state(2)=2.5.
                                                                PCE_reg_state(c) = d
                                                                c += 1
                                                                i += 1
                                                                curstr = file_lines(i)
                                                                curstr2 = curstr.ToLower
                                                            End While
                                                    End Select
                                                End While

                                                ' Built only after </state>, so every sub-block read
                                                ' above is available. Scalar totals take element 0;
                                                ' the other vectors are handed over whole.
                                                Dim tstateData As New StateData(stname, n_industriesBase)
                                                ' Each scalar total comes from element 0 of its
                                                ' one-element vector.
                                                tstateData.PersonalIncome = PI_Reg(0)
                                                tstateData.DisposableIncome = DI_Reg(0)
                                                tstateData.TotFedExp = TFE_2005_Reg(0)
                                                tstateData.TotSLEExp = TSLE_2008_Reg(0)

                                                tstateData.EC_TotGovSUM = EC_SummaryGov_Reg(0)
                                                tstateData.EC_TotGovSUM_flag = EC_SummaryGov_Reg_flag(0)
                                                tstateData.Employment_TotGovSUM = E_SummaryGov_Reg(0)
                                                tstateData.Employment_TotGovSUM_flag = E_SummaryGov_Reg_flag(0)
                                                tstateData.T_TotGovSUM = T_SummaryGov_Reg(0)
                                                tstateData.T_TotGovSUM_flag = T_SummaryGov_Reg_flag(0)
                                                tstateData.GDP_TotGovSUM = GDP_SummaryGov_Reg(0)
                                                tstateData.GDP_TotGovSUM_flag = GDP_SummaryGov_Reg_flag(0)
                                                tstateData.GOS_TotGovSUM = GOS_SummaryGov_Reg(0)
                                                tstateData.GOS_TotGovSUM_flag = GOS_SummaryGov_Reg_flag(0)

                                                ' The four-entry imputed-government vectors and
                                                ' their flags are handed over as they were filled.
                                                tstateData.EC_ImpGov = EC_ImpGov_Reg
                                                tstateData.EC_ImpGov_flag = EC_ImpGov_Reg_flag
                                                tstateData.Employment_ImpGov = E_ImpGov_Reg
                                                tstateData.Employment_ImpGov_flag = E_ImpGov_Reg_flag
                                                tstateData.T_ImpGov = T_ImpGov_Reg
                                                tstateData.T_ImpGov_flag = T_ImpGov_Reg_flag
                                                tstateData.GDP_ImpGov = GDP_ImpGov_Reg
                                                tstateData.GDP_ImpGov_flag = GDP_ImpGov_Reg_flag
                                                tstateData.GOS_ImpGov = GOS_ImpGov_Reg
                                                tstateData.GOS_ImpGov_flag = GOS_ImpGov_Reg_flag

                                                ' The two-entry federal and state vectors and their
                                                ' flags are handed over as filled.
                                                tstateData.EC_FedState_Gov = EC_FedStateGov_Reg
                                                tstateData.EC_FedState_Gov_flag = EC_FedStateGov_Reg_flag
                                                tstateData.Employment_FedState = E_FedStateGov_Reg
                                                tstateData.Employment_FedState_flag = E_FedStateGov_Reg_flag
                                                tstateData.T_FedState = T_FedStateGov_Reg
                                                tstateData.T_FedState_flag = T_FedStateGov_Reg_flag
                                                tstateData.GDP_FedState_Gov = GDP_FedStateGov_Reg
                                                tstateData.GDP_FedState_Gov_flag = GDP_FedStateGov_Reg_flag
                                                tstateData.GOS_FedState = GOS_FedStateGov_Reg
                                                tstateData.GOS_FedState_Gov_flag = GOS_FedStateGov_Reg_flag

                                                ' The base vectors were sized n_industriesBase when
                                                ' this state started.
                                                tstateData.EC_base = EC_Base_Reg
                                                tstateData.EC_base_flag = EC_Base_Reg_flag
                                                tstateData.Employment_base = E_Reg
                                                ' The second column of <stateEmploymentBase>, read
                                                ' into FTE_Reg, is what this assigns to the base
                                                ' employment flag field.
                                                tstateData.Employment_base_flag = FTE_Reg
                                                tstateData.T_base = T_Base_Reg
                                                tstateData.T_base_flag = T_Base_Reg_flag
                                                tstateData.GDP_base = GDP_Base_Reg
                                                tstateData.GDP_base_flag = GDP_Base_Reg_flag
                                                tstateData.GOS_base = GOS_Base_Reg
                                                tstateData.GOS_base_flag = GOS_Base_Reg_flag

                                                ' The state's PCE vector, one entry per commodity.
                                                tstateData.PCE_Table = PCE_reg_state


                                                ' Receives the FTE ratio the national block set up
                                                ' for this year, and runs after every field above is
                                                ' assigned.
                                                tstateData.StateSetup(bd.NTables.FTE_Ratio)
                                                ' The state is keyed by the name read from its value
                                                ' line.
                                                bd.RegStateData.addState(stname, tstateData)
                                            End If
                                        End While
                                    End If 'Regional Data

                                End While
                                ' Headers are applied after each year is read. Headers given
                                ' before <data> are copied into every year's object; arrays whose
                                ' block never appeared stay Nothing.
                                bd.hdrVA = hdrVA
                                bd.hdrFinDem = hdrfindem
                                ' Industry headers go into NTables, while commodity, value-added
                                ' and final-demand headers are set on bd directly.
                                bd.NTables.hdrIndBase = hdrindbase
                                bd.NTables.hdrIndAdjGov = hdrindadjgov
                                bd.NTables.hdrIndFedStateLocGov = hdrindfedstategov
                                bd.NTables.hdrIndTotGov = hdrIndTotGov
                                bd.NTables.hdrIndExpandedGov = hdrIndExpandedGov
                                bd.IndBaseClass = indbaseclass
                                bd.IndAdjGovClass = indadjgovclass
                                bd.IndFedStateLocGovClass = indfedstategovclass
                                bd.IndTotGovClass = IndTotGovClass
                                bd.IndExpandedGovClass = indExpandedGovclass
                                ' The <hdrComm> block fills the base commodity header field.
                                bd.hdrCommBase = hdrComm
                                bd.hdrCommAdjGov = hdrCommAdjGov
                                bd.hdrCommFedStateLocGov = hdrCommFedStateLocGov
                                bd.hdrCommTotGov = hdrCommTotGov
                                bd.hdrNoncompImp = hdrNoncompImp
                                bd.hdrScrap = hdrScrap
                                bd.hdrCommExpandedGov = hdrCommExpandedGov

                                ' Runs once all header arrays above are assigned.
                                bd.SetupHeaders()
                                ' Sizes are stored as read. A size that was never given is stored
                                ' as -1, and an unparsable one as 0.
                                bd.N_INDUSTRIES = n_industries
                                bd.N_COMMODITIES = n_commodities
                                bd.N_INDUSTRIES_BASE = n_industriesBase
                                ' Only element 0 of each single-value vector is stored. It stays
                                ' at the vector's initial content when its table was absent.
                                bd.PersonalIncome = PI(0)
                                bd.DisposableIncome = DI(0)
                                bd.TotFedExp_2005 = TFE_2005(0)
                                bd.TotSLExp_2008 = TSLE_2008(0)
                                ' V, N, U, Y, M and A are the locals allocated at <year> and
                                ' filled by the national block. Make goes through SetMake rather
                                ' than a direct assignment.
                                bd.NTables.VA = V
                                bd.NTables.SetMake(N)
                                bd.Use = U
                                bd.FinDem = Y
                                bd.Import = M
                                ' A always has 72 entries, as allocated at <year>.
                                bd.a = A
                                ' Repeats the national-block choice, so a year with no <national>
                                ' section still gets E assigned, the vector created at <year>.
                                If bd.worksum.dataregionalized.Contains("Yes") Then
                                    bd.NTables.RegEmployment_JOBS = E
                                Else
                                    bd.NTables.Employment_JOBS = E
                                End If
                                ' The national PCE vector goes into NTables.
                                bd.NTables.PCE = PCE
                                ' This runs again with the same FTE and E used at the end of the
                                ' national block. In a year without <national>, it is the first
                                ' call, made after any of that year's states have already received
                                ' bd.NTables.FTE_Ratio.
                                bd.NTables.FTE_Ratio.setupFTE(FTE, E)

                                ' Runs after every table and the jobs vector are assigned, and
                                ' before the summary is stamped and FTE employment is computed.
                                bd.RegReset()



                                ' The version string and data type code are stamped on every
                                ' year's summary.
                                bd.worksum.datayear = yr
                                bd.worksum.DataTypeCode = dtypeCode
                                bd.worksum.DataVersion = tmpValstr

                                ' The third use of the same test. All three read dataregionalized
                                ' as set within this year's block.
                                If bd.worksum.dataregionalized.Contains("Yes") Then
                                    ' FTE employment is the FTE ratio applied to jobs. For
                                    ' regionalized data, the regional FTE figures also become
                                    ' Employment_FTE and Employment.
                                    bd.NTables.RegEmployment_FTE = bd.NTables.FTE_Ratio.getFTE_RATIO() * bd.NTables.RegEmployment_JOBS
                                    bd.NTables.RegEmployment = bd.NTables.RegEmployment_FTE
                                    bd.NTables.Employment_FTE = bd.NTables.RegEmployment_FTE
                                    bd.NTables.Employment = bd.NTables.Employment_FTE
                                Else
                                    ' For national data only the national employment fields are
                                    ' set here.
                                    bd.NTables.Employment_FTE = bd.NTables.FTE_Ratio.getFTE_RATIO() * bd.NTables.Employment_JOBS
                                    ' For national data, Employment ends up equal to
                                    ' Employment_FTE, the product computed just above.
                                    bd.NTables.Employment = bd.NTables.Employment_FTE
                                End If

                                ' Consolidation runs after employment is in place. Scrap and NCI
                                ' are then taken from Make, and NCI is put back into Make only
                                ' after it has been extracted.
                                bd.ConsolidateData()

                                ''Exctract Make/Use scrap from Make table
                                bd.ExtractScrapFromMake()
                                bd.ExtractNCIFromMake()
                                bd.putNCIToMake()


                                ' Marked Loaded only when the whole year block was processed
                                ' without an exception.
                                bd.eDataState = BEAData.DataState.Loaded

                            End If
                        End While
                End Select
            End While
            ' This is also reached when the text has no <data> or no <year> block. bd is then the
            ' object created at the start, with only its summary set up and no tables.
            isSuccess = True
        Catch ex As Exception
            ' Every parse error ends here, including running past the end of file_lines when a
            ' closing tag is missing, a value line with too few numbers, and a malformed
            ' <statePCE> line. The user sees the message with the full exception text, and parsing
            ' stops at that point.
            MsgBox("Error while reading user modified data" + vbCrLf + ex.ToString)
            ' isSuccess is written only here and at the True assignment after the loop, so it
            ' always reflects the latest call.
            isSuccess = False
        End Try
        ' bd is returned in both outcomes. After a failure it holds whatever was built before the
        ' exception, so isSuccess is the only sign of whether the result is complete.
        Return bd
    End Function

    ''' <summary>
    ''' Turns the raw text into a list of trimmed, non-empty lines. Every tag match in String2B
    ''' depends on this trimming.
    ''' </summary>
    Private Function CleanDataString(ByVal s As String) As List(Of String)
        ' Collects the kept lines in input order.
        Dim outD As New List(Of String)
        Dim tmp() As String
        Dim sr As String = ""
        Dim ln As String = ""


        ' Walks every piece produced by the split.
        Dim i As Integer = 0

        ' Whichever separator character(s) the vbCrLf argument ends up splitting on, the Trim
        ' below removes any stray CR or LF and empty pieces are dropped, so CRLF text yields one
        ' entry per text line.
        tmp = s.ToString.Split(vbCrLf)
        While i < tmp.Length
            ' Tabs, spaces, CR, LF and double quotes (Chr(34)) are cut from both ends of every
            ' line. Quoted or indented tag lines therefore compare equal to the bare tag strings
            ' that String2B matches as whole lines.
            sr = tmp(i).Trim(vbTab, " ", vbCr, vbLf, Chr(34))
            ' Blank lines and lines whose first character after trimming is '#' (Chr(35)) are
            ' dropped. Indexes in String2B count only the kept lines, so these never reach any tag
            ' test or table row.
            If sr.StartsWith(Chr(35)) Or sr.Length = 0 Then
            Else
                ' Kept lines are stored already trimmed, so values and header entries reach
                ' String2B without quotes or indentation.
                outD.Add(ln + sr)
            End If
            i += 1
        End While

        ' Empty or comment-only input gives an empty list, and String2B then parses nothing.
        Return outD

    End Function

    ''' <summary>
    ''' Expects a line like "&lt;value X&gt;". The first six characters are "&lt;value", and spaces
    ''' or '&gt;' at either end of the rest are removed, so "&lt;value 2012&gt;" gives "2012". Text
    ''' after the '&gt;' is kept.
    ''' </summary>
    Private Function ExtractString(ByVal s) As String
        ' s has no declared type, so it is an Object and Substring is resolved at run time. The
        ' cut is by position: "<VALUE 7>" still gives "7", but "v=<value 3>" gives "ue 3", so
        ' "<value" must start the line.
        Return s.Substring(6).Trim({" "c, ">"c})
    End Function

    ''' <summary>
    ''' Same layout as ExtractString. An unparsable value returns 0 instead of raising an error.
    ''' </summary>
    Private Function ExtractInt(ByVal s) As Integer
        ' r stays 0 whenever the parse fails.
        Dim r As Integer = 0
        ' Integer.TryParse without a style accepts an optional sign and surrounding spaces, but no
        ' group separators or decimals. "<value -5>" gives -5, while "<value 1,200>" and "<value
        ' 12.0>" both give 0.
        Integer.TryParse(s.Substring(6).Trim({" "c, ">"c}), r)
        Return r
    End Function

    ''' <summary>
    ''' Converts split fields to numbers and drops any field that does not parse. Empty fields from
    ''' doubled separators therefore do not keep their place: "5&lt;TAB&gt;&lt;TAB&gt;7" gives {5,
    ''' 7}, not {5, 0, 7}, and later values shift one column left.
    ''' </summary>
    Private Function StrArr_2_DblArr(ByVal arr() As String) As Double()
        Dim i As Integer
        ' o is overwritten by every TryParse call and is added only when the parse succeeds.
        Dim o As Double = 0.0
        ' Collects only the fields that parse, in their original order.
        Dim L As New ArrayList
        For i = 0 To arr.Length - 1
            ' With no culture argument, TryParse follows the current culture's number format, so
            ' the decimal and group separators in the file must match it.
            If Double.TryParse(arr(i), o) Then L.Add(o)
        Next
        ' For example, "12.5<TAB>abc<TAB>3" gives {12.5, 3} when '.' is the current decimal
        ' separator. A line with no parsable field gives a zero-length array, and callers that
        ' read index 0 or 1 then throw.
        Return L.ToArray(GetType(Double))
    End Function
End Class
