' Runs the where-used form's search and fills GridWhr, picking one of three searches by the
' selected tab. The first finds where a part number sits in the BOM tree. The second is a text
' search over part, supplier and note contents. The third is an exact match of the cmbList value
' against compliances, assignments, unit of measure, ECO references, status or source code. The
' search button's checked state is switched straight back off, and the work runs on that second
' change. Long loops call DoEvents and poll the shared cancelflag and searchinprogress flags.
' Nearly every exit passes through the nosub block, which resets the progress bar, flags, buttons
' and cursor, and rows with the same column-1 text are removed for the searches that leave k set.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmWhere
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The whole search runs synchronously on the UI thread. The form stays responsive only through
    ''' the DoEvents calls inside the loops, so anything changed by another handler during one of
    ''' those calls is seen by the rest of the run. Because the handler sets cmdSearch.CheckState
    ''' itself, it is raised again from within its own first run.
    ''' </summary>
    Private Sub cmdSearch_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.CheckStateChanged
        ' Row buffer passed to GridWhr.Rows.Add. Slot 0 holds the icon, 1 the shown part number, 4
        ' the description and 5 the bare part number; slots 2 and 3 are never filled here. The
        ' array is declared once and reused, so a slot not assigned for a row keeps the previous
        ' row's value. For example, arr(0) stays Nothing while ShowPartsIcons is off.
        Dim arr(5) As Object
        ' With Resume Next, a statement that raises an error is skipped and the next one runs, so
        ' a missing file or an empty grid cell does not abort the search. The variable the failed
        ' statement would have set keeps its earlier value, and the cleanup at nosub is still
        ' reached after errors.
        On Error Resume Next

        ' The button acts as a push button. A click checks it, this branch unchecks it at once and
        ' exits, and that assignment raises CheckStateChanged again with the Unchecked state,
        ' which falls to the Else branch and runs the search. Without the reset, every other click
        ' would do nothing.
        If cmdSearch.CheckState = System.Windows.Forms.CheckState.Checked Then
            cmdSearch.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        Else
            ' cancelflag is cleared before each run, so a cancel requested during an earlier
            ' search does not stop this one at its first poll.
            cancelflag = False
        End If

        Dim pa As PARTATTRIB
        Dim j As Integer
        Dim sline As String
        Dim refresh As Boolean

        ' k selects the duplicate-row removal after the tab work. It stays True for the all-BOMs,
        ' job and TabPage2 searches. The category BOM search and the text search set it False,
        ' because their rows must keep their repeats.
        Dim k As Boolean = True
        ProgBar.Value = 0
        ' Disabled for the whole run so a second click cannot start a nested search through one of
        ' the DoEvents calls. nosub enables it again, as does the early exit in the category loop.
        cmdSearch.Enabled = False
        lblSearch.Text = ""

        Dim i As Integer
        Dim m As Integer
        Dim n As Integer
        Dim BOMLeng As Integer
        Dim BOMCount As Integer
        Dim line As String
        Dim ii As Integer
        Dim j2 As Integer
        Dim d As Integer
        Dim r As Integer
        Dim rLast As Integer
        Dim ltname As String
        Dim ltrev As String
        Dim ltval As String
        Dim ltint As Short
        Dim ltnote As String
        Dim ltdesc As String
        Dim pn As String
        Dim sPn As String
        Dim BOM As String
        Dim pnx As String

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Perform search
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        cmdCancel.Text = "Cancel"
        ' The category BOM loop polls searchinprogress; if code elsewhere clears it during a
        ' DoEvents call, that loop leaves the handler at once.
        searchinprogress = True
        Cursor.Current = Cursors.WaitCursor
        GridWhr.Rows.Clear()
        ' Tab names are compared, not the tab objects. TabPage1 searches BOMs for a part number or
        ' range, TabPage3 searches text, and TabPage2 matches the cmbList value. Any other tab
        ' adds no rows and goes straight on to the cleanup.
        If TabStrip1.SelectedTab.Name = TabPage1.Name Then                  ' For part number entered

            ' Text1 is normalised in place, so the box shows the trimmed, upper-case form and the
            ' messages at the end quote it that way.
            Text1.Text = UCase(Trim(Text1.Text))
            If chkqty.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Val reads the leading number of the text: "25" gives 25 and "25A" gives 25,
                ' while text with no leading digits gives 0. WhereQty is set only when quantities
                ' are requested and is not read again in this handler.
                WhereQty = Val(Text1.Text)
            End If

            ' If All BOMs is checked then look through all BOMs and look for
            ' the entered part. Otherwise only look through category BOMs for
            ' the entered part
            If chkAllBOMs.CheckState = System.Windows.Forms.CheckState.Checked Then     ' All BOMs

                ' If the range box is checked then load the list with all the parts within the range
                If chkRange.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ' Fills lstRange with the part numbers from WhereKey to WhereKey2; that list,
                    ' not a single key, then drives searchallboms.
                    GetPNRangeList(WhereKey, WhereKey2, lstRange, True)
                    ' An empty range ends the search before any BOM is read; the controls are
                    ' restored at nosub.
                    If lstRange.Items.Count = 0 Then
                        searchinprogress = False
                        GoTo nosub
                    End If
                Else
                    ' If chk quantities are not being run
                    ' Quantities require that the whole system be searched
                    If chkqty.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                        ' With quantities unchecked, the list is cut to the one converted key.
                        ' With quantities checked, lstRange is left as it already is, since the
                        ' quantity run covers the whole system.
                        lstRange.Items.Clear()
                        lstRange.Items.Add(ConverToDocPN(WhereKey))
                    End If
                End If

                ' Search all of the BOMs in the system
                searchallboms(GridWhr, lstRange)

                ' Only return to saved mode if only searching for one number
                If chkqty.CheckState = System.Windows.Forms.CheckState.Checked Or chkRange.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ' Quantity and range runs jump past the duplicate removal and the status
                    ' messages, so lblSearch is not touched here and the grid keeps any repeated
                    ' rows. Single-number runs fall through, and because k is still True their
                    ' repeats are removed.
                    GoTo nosub
                End If
            ElseIf Check4.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' SearchJob takes no arguments, so it works from form state. k stays True, so any
                ' repeated rows it adds are removed below.
                SearchJob()
            Else                                                                            ' Use only the BOMs remaining in the file list, not all of them

                ' If not searching all BOMs then
                ' Recreate the file list
                '================================

                ' If the range box is checked then load the list with all the parts to fall within the range
                ' Use the first and last part numbers entered which are available from the grouped combo boxes
                If chkRange.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ' The same range fill as in the all-BOMs case, but with False as the last
                    ' argument. An empty result ends the search before any category is read.
                    GetPNRangeList(WhereKey, WhereKey2, lstRange, False)
                    If lstRange.Items.Count = 0 Then
                        searchinprogress = False
                        GoTo nosub
                    End If
                Else
                    lstRange.Items.Clear()
                    ' Unlike the all-BOMs case, the key is added without ConverToDocPN. Matching
                    ' below compares it directly with the trimmed part number GetBOMLinePN returns
                    ' for each BOM line.
                    lstRange.Items.Add(WhereKey)
                End If

                ' Duplicate removal must be skipped here. Each result chain repeats its parent
                ' BOMs, so the same top BOM appears once per chain, and removing repeats would
                ' break the chains the column-3 pass depends on.
                k = False
                Label2.Text = "Used in Products:"

                cmdCancel.Text = "Cancel"

                ' Text1 is locked while categories are searched and unlocked at the end of this
                ' branch and again at nosub.
                Text1.Enabled = False

                lstFileSorted.Items.Clear()

                'update the file list
                System.Windows.Forms.Application.DoEvents()

                Cursor.Current = Cursors.WaitCursor
                If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then     ' If searching boms listed in the category config files
                    ' Every *.TXT file directly in the Categories folder names a category. Its
                    ' upper-cased name, without folder or extension, is handed to
                    ' LoadCategoryPNstoList with lstFileSorted as the target list. This folder is
                    ' built from PDM1.DBPath, while the BOM paths below use DBPath.
                    For Each ss As String In My.Computer.FileSystem.GetFiles( _
                                       PDM1.DBPath & "CONFIG\Categories\", _
                                       FileIO.SearchOption.SearchTopLevelOnly, "*.TXT")
                        Dim f As String = UCase(ss)
                        ss = GetFileWithoutExtension(getfilefrompath(f))
                        LoadCategoryPNstoList(ss, lstFileSorted)
                    Next
                Else                                                                    ' only searching in the categories fod this search rather than all boms
                    ' With neither Check3 nor Check2 checked, lstFileSorted stays empty, no BOM is
                    ' read and the search ends with the not-found message.
                    If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then LoadCategoryPNstoList(CurrentCategory, lstFileSorted)
                End If
                Cursor.Current = Cursors.Default

                ' The bar advances once per category entry and is guarded so it never passes
                ' Maximum.
                ProgBar.Maximum = lstFileSorted.Items.Count
                ProgBar.Value = 0
                lstFile.Items.Clear()
                Cursor.Current = Cursors.WaitCursor

                For i = 0 To lstFileSorted.Items.Count - 1

                    System.Windows.Forms.Application.DoEvents()

                    ' A cancel only ends this loop, so the column-3 pass and the status message
                    ' still run on the rows found so far. A cleared searchinprogress, tested next,
                    ' leaves the handler at once.
                    If cancelflag = True Then Exit For

                    If searchinprogress = False Then
                        cancelflag = False
                        cmdSearch.Enabled = True
                        Cursor.Current = Cursors.Default
                        ' This exit does not pass through nosub, so only the flag, the button and
                        ' the cursor are restored here.
                        Exit Sub
                    End If

                    ' Both working lists are rebuilt for each category entry. lstSearch ends up
                    ' holding the indented tree of this BOM and its sub-BOMs, and lstFile is the
                    ' queue of tree rows still to expand.
                    lstSearch.Items.Clear()
                    lstFile.Items.Clear()
                    BOMLeng = 0

                    ' The entry's part number is put into its document form to name the BOM file
                    ' under DBPath's boms folder. fdir returns the matching file name, from which
                    ' the ".BOM" ending is cut below, or an empty string.
                    BOM = DBPath & "boms\" & ConverToDocPN(getpnfromline(lstFileSorted.Items(i).ToString)) & ".BOM"
                    sPn = UCase(fdir(BOM))

                    ' Without a BOM file lstSearch is empty, so the nextbom pass finds nothing and
                    ' the entry only advances the progress bar.
                    If sPn = "" Then GoTo nextbom
                    pn = VB.Left(sPn, Len(sPn) - Len(".BOM"))
                    sPn = ConverDocToPN(pn)
                    ' lstFile entries have the form "indented part*row", where row is that part's
                    ' index in lstSearch; the top BOM is "PN*0" because it is row 0. The text
                    ' before "*" keeps its leading spaces so GetIndents can read the depth later.
                    lstFile.Items.Add(sPn & "*" & Trim(Str(0)))
                    BOMLeng = 2
                    lstSearch.Items.Add(sPn)

                    lblSearch.Text = "Searching BOM: " & sPn
                    lblSearch.Refresh()


                    j = 0
                    j2 = 0

' Breadth-first expansion, one tree level per pass. Take top BOM A with sub-BOMs B and C, and D
' inside B. Pass 1 turns lstSearch into A, "  B", "  C" and queues "  B*1" and "  C*2". Pass 2
' inserts "    D" under B at row 2 and finds C already moved to row 3. Only lines that are
' themselves BOMs are added, so plain parts never enter the tree.
searchmultilevel2:
                    BOMCount = lstFile.Items.Count              'find out how many BOMs are in the search list
                    If BOMCount > 0 Then
                        For ii = 0 To BOMCount - 1
                            ' d is the current row of the BOM being expanded: its stored row plus
                            ' j2, the number of rows inserted above it earlier in this pass. In
                            ' the example, C was stored as row 2 and one row (D) went in above it,
                            ' so d = 1 + 2 = 3. Queued entries are in tree order, so every earlier
                            ' insert in the pass lands above the entry.
                            d = j2 + CInt(Val(VB.Right(lstFile.Items(ii).ToString, Len(lstFile.Items(ii)) - InStr(lstFile.Items(ii).ToString, "*"))))
                            sPn = VB.Left(lstFile.Items(ii).ToString, InStr(lstFile.Items(ii).ToString, "*") - 1)
                            ' Children are written two spaces deeper than their parent: a parent
                            ' at depth 2 gives its children Space(4).
                            BOMLeng = GetIndents(sPn) + 2
                            sPn = Trim(sPn)
                            'there was a problem searching for a line in a BOM inside that same BOM (loop search)
                            LoadBOMfile(sPn, lstBOM)
                            j = 0

                            For m = 0 To lstBOM.Items.Count - 1
                                BOM = lstBOM.Items(m).ToString
                                pnx = GetBOMLinePN(BOM)
                                If BOMexists(pnx) Then      'Find the part number in the BOM
                                    ' New rows go right under the parent, in BOM line order: the
                                    ' j-th child goes to row d + 1 + j. When d + j is not below
                                    ' Count, that row would be past the end, so the row is
                                    ' appended, which puts it in the same place.
                                    If d + j < lstSearch.Items.Count Then lstSearch.Items.Insert(d + 1 + j, Space(BOMLeng) & pnx) Else lstSearch.Items.Add(Space(BOMLeng) & pnx)
                                    ' Each new child is queued with the row it was just given, so
                                    ' the next pass can expand it. j2 grows across the whole pass,
                                    ' while j restarts for each parent.
                                    lstFile.Items.Add(Space(BOMLeng) & pnx & "*" & Trim(Str(d + 1 + j)))
                                    j2 = j2 + 1                                     'increment the number of parts and sub boms added to the list
                                    j = j + 1
                                End If
                            Next m
                        Next ii
                        ' The first BOMCount queue entries are the level just expanded. Removing
                        ' them from the front leaves only the new children, and j2 restarts
                        ' because the rows stored for them are already current.
                        For d = 0 To BOMCount - 1
                            lstFile.Items.RemoveAt(0)
                        Next d
                        lstSearch.Refresh()
                        j2 = 0
                        ' Expansion repeats until a pass adds no sub-BOM, so it ends only if no
                        ' BOM contains itself at any depth.
                        If lstFile.Items.Count > 0 Then GoTo searchmultilevel2
                    End If

nextbom:
                    ' Tree rows are checked from last to first, and each row's BOM file is read
                    ' again to look for the searched part numbers. Result chains therefore enter
                    ' the grid in reverse tree order, each chain written top-down.
                    For r = lstSearch.Items.Count - 1 To 0 Step -1
                        rLast = r
                        sPn = Trim(lstSearch.Items(r).ToString)
                        LoadBOMfile(sPn, lstBOM)
                        line = ""
                        For m = 0 To lstBOM.Items.Count - 1
                            BOM = lstBOM.Items(m).ToString
                            pnx = Trim(GetBOMLinePN(BOM))

                            ' Any entry of lstRange counts, so in a range search a BOM line
                            ' matching any part in the range marks this row. line is rebuilt on
                            ' each match, so several matches in one BOM still give one chain.
                            For j = 0 To lstRange.Items.Count - 1
                                sPn = lstRange.Items(j).ToString
                                If sPn = pnx Then
                                    pnx = lstSearch.Items(r).ToString
                                    n = GetIndents(pnx)          'if the part number matches look over the list to see if it has a bustart symbol above it
                                    line = pnx
                                    ii = r
                                    ' The walk starts at the matched row's indentation and ends
                                    ' above the first row or once a row with no indentation has
                                    ' been read.
                                    BOMLeng = n
                                    While BOMLeng > 0
                                        ii = ii - 1
                                        If ii < 0 Then Exit While
                                        pnx = lstSearch.Items(ii).ToString
                                        BOMLeng = GetIndents(pnx)
                                        ' Only rows shallower than the last kept one are
                                        ' prepended, which skips siblings and their subtrees. From
                                        ' the example, a match in D (depth 4, row 2) keeps row 1 "
                                        ' B" at depth 2 and row 0 "A" at depth 0, giving A, TB, "
                                        ' B", TB, "    D". A match in the top BOM (depth 0) skips
                                        ' the walk, and the chain is just that row.
                                        If BOMLeng < n Then
                                            line = pnx & TB & line
                                            n = BOMLeng
                                        End If
                                    End While
                                End If
                            Next j
                        Next m                              'at this time "line" contains the line of BOMs above the part number
                        'while there is something in line variable
                        If line <> "" Then
                            ' The chain is read one field at a time from index 1 until GetLineArg
                            ' returns an empty string. Each field, top BOM first, becomes one grid
                            ' row.
                            ltint = 1   'loop searching
                            pnx = GetLineArg(line, ltint)
                            While pnx <> ""
                                pn = Trim(pnx)
                                ltdesc = ReturnDescription(pn)
                                ' Without IncludeRev, the shown text is the indent plus GetPNRoot
                                ' of the part and a revision tag. A part whose GetPNRev is "B"
                                ' shows as its root followed by ", Rev B", and one with no
                                ' revision as its root plus ", No rev". pn keeps the trimmed part
                                ' number for the lookups.
                                If IncludeRev = False Then
                                    sPn = GetPNRev(pn)
                                    If sPn = "" Then
                                        sPn = ", No rev"
                                    Else
                                        sPn = ", Rev " & sPn
                                    End If
                                    pnx = Space(GetIndents(pnx)) & GetPNRoot(pnx) & sPn
                                End If
                                If ShowPartsIcons Then arr(0) = GetGridItemIcon(pn)
                                arr(1) = pnx
                                arr(4) = ltdesc
                                ' Column 5 keeps the bare part number, which the column-3 pass
                                ' below loads as a BOM; column 1 can carry indentation and a
                                ' revision tag.
                                arr(5) = pn
                                GridWhr.Rows.Add(arr)
                                ' Column 1's background shows the part's status through
                                ' GetStatColor.
                                GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(pn))
                                ltint = ltint + 1
                                pnx = GetLineArg(line, ltint)
                            End While
                        End If

                        r = rLast                  ' reset the loop to the last index performed
                    Next r
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                Next i

                ' Bottom-up pass filling column 3 with the second field of a BOM line. The BOM
                ' named in cell 5 (its depth is the indent of cell 1) is searched for the line
                ' whose first field equals pnx.
                For i = GridWhr.RowCount - 1 To 0 Step -1
                    sPn = GridWhr.Rows(i).Cells(1).Value.ToString
                    BOMLeng = GetIndents(sPn)              'if the part number matches look over the list to see if it has a bustart symbol above it
                    sPn = GridWhr.Rows(i).Cells(5).Value.ToString
                    LoadBOMfile(sPn, lstBOM)
                    ' A row at the same depth as, or deeper than, the row below it is the last BOM
                    ' of its chain, so it is searched for WhereKey itself. Otherwise it is
                    ' searched for the row below, its child in the chain. With rows A, "  B", "
                    ' D": D is the last row and looks for WhereKey, B (depth 2, below it 4) looks
                    ' for D, and A looks for B. Depth 0 ends a chain, so the next row up restarts
                    ' with WhereKey. On the last grid row, n still holds an earlier value, hence
                    ' the explicit index test.
                    If i = GridWhr.RowCount - 1 Or BOMLeng >= n Then
                        pnx = WhereKey
                    End If
                    For m = 0 To lstBOM.Items.Count - 1
                        If pnx = GetLineArg(lstBOM.Items(m).ToString, 1) Then
                            ' The cell gets the second field of the first matching BOM line; with
                            ' no match, column 3 stays empty.
                            GridWhr.Rows.Item(i).Cells(3).Value = GetLineArg(lstBOM.Items(m).ToString, 2)
                            Exit For
                        End If
                    Next m
                    ' This row's depth and bare part number are carried to the row above for its
                    ' comparison.
                    n = BOMLeng
                    pnx = sPn
                Next

                ProgBar.Value = 0
                If cancelflag = True Then
                    lblSearch.Text = "Search cancelled."
                Else
                    lblSearch.Text = "Search complete."
                    If GridWhr.Rows.Count < 1 Then
                        If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
                            ' The not-found text names every category when Check3 is on and
                            ' CurrentCategory otherwise.
                            lblSearch.Text = lblSearch.Text & "  '" & Text1.Text & "'" & " not found in any Category."
                        Else
                            lblSearch.Text = lblSearch.Text & "  '" & Text1.Text & "'" & " not found in Category '" & CurrentCategory & "'."
                        End If
                    End If
                End If

                Text1.Enabled = True
            End If
        ElseIf TabStrip1.SelectedTab.Name = TabPage3.Name Then                          ' For Part name or description

            ' Revisions are shown for the text search only; IncludeRev is restored at the end of
            ' this branch.
            Dim keeprev As Boolean = IncludeRev
            IncludeRev = True
            ' With k False, a part matching on several lines or fields is listed once per match.
            k = False

            Dim special As Short
            Dim seg1 As String
            Dim seg2 As String

            Text2.Text = VB.UCase(Text2.Text)
            special = 0
            seg1 = VB.UCase(Trim(Text2.Text))
            seg2 = ""
            ' "&" asks for both terms and "|" for either, and "&" is tested first. "RESISTOR &
            ' 10K" gives seg1 "RESISTOR", seg2 "10K" and special 1. "RESISTOR |" leaves seg2
            ' empty, so special stays 0 and only "RESISTOR" is searched. An empty seg1 makes InStr
            ' return 1, so every line matches.
            If InStr(seg1, "&") > 0 Then
                seg2 = VB.UCase(Trim(GetRightOf(seg1, "&")))
                seg1 = VB.UCase(Trim(GetLeftOf(seg1, "&"))) 'filter off all other adjacant not wanted parts
                If seg2 <> "" Then special = 1 Else special = 0
            Else
                If InStr(seg1, "|") > 0 Then
                    seg2 = VB.UCase(Trim(GetRightOf(seg1, "|")))
                    seg1 = VB.UCase(Trim(GetLeftOf(seg1, "|"))) 'filter off all other adjacant not wanted parts
                    If seg2 <> "" Then special = 2 Else special = 0
                End If
            End If

            If Check5.CheckState = System.Windows.Forms.CheckState.Checked Then         ' Customer parts
                ' Each file in parts\Custom is read line by line, and its part number comes from
                ' the file name. Every line containing the terms adds its own row, so a file with
                ' three matching lines lists its part three times.
                File1.Path = DBPath & "parts\Custom\"
                ProgBar.Value = 0
                ' Maximum is File1's entry count for the folder just set, and the bar moves once
                ' per file.
                ProgBar.Maximum = File1.Items.Count
                ' fdir returns the first file name for the pattern and ndir each following one; an
                ' empty name ends the loop. Cancel is checked after each file.
                sline = UCase(fdir(DBPath & "parts\Custom\*.*"))
                While sline <> ""
                    LoadfiletoList(DBPath & "parts\Custom\" & sline, frmNull.lstFile)
                    ltdesc = ConverDocToPN(GetFileWithoutExtension(sline))
                    lblSearch.Text = "Searching Part Number " & sline & "..."
                    ' With chkLatText unchecked, every revision's file is searched. When it is
                    ' checked, only a file whose part number is the latest revision of its root is
                    ' searched.
                    If chkLatText.CheckState = CheckState.Unchecked Or GetLatestRevPN(GetPNRoot(ltdesc)) = ltdesc Then
                        For i = 0 To frmNull.lstFile.Items.Count - 1
                            ltnote = UCase(frmNull.lstFile.Items(i).ToString)
                            If special = 0 Then
                                If InStr(ltnote, seg1) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(ltdesc)     'icon red if incomplete
                                    arr(1) = DisplayPN(ltdesc)
                                    arr(4) = ReturnDescription(ltdesc)
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(ltdesc))
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 1 Then
                                ' special 1 needs both terms in the same line; special 2 below
                                ' needs either one.
                                If InStr(ltnote, seg1) > 0 And InStr(ltnote, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(ltdesc)     'icon red if incomplete
                                    arr(1) = DisplayPN(ltdesc)
                                    arr(4) = ReturnDescription(ltdesc)
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(ltdesc))
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 2 Then
                                If InStr(ltnote, seg1) > 0 Or InStr(ltnote, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(ltdesc)     'icon red if incomplete
                                    arr(1) = DisplayPN(ltdesc)
                                    arr(4) = ReturnDescription(ltdesc)
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(ltdesc))
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            End If
                        Next i
                    End If
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                    sline = UCase(ndir)
                    If cancelflag = True Then Exit While
                End While

            End If

            '----------------------
            If Check6.CheckState = System.Windows.Forms.CheckState.Checked Then           ' Supplier parts
                ' Supplier parts repeat the custom-part search over parts\Supply, with the same
                ' term rules, latest-revision filter and one row per matching line.
                File1.Path = DBPath & "parts\Supply\"
                ProgBar.Value = 0
                ProgBar.Maximum = File1.Items.Count
                sline = UCase(fdir(DBPath & "parts\Supply\*.*"))
                While sline <> ""
                    LoadfiletoList(DBPath & "parts\Supply\" & sline, frmNull.lstFile)
                    ltdesc = ConverDocToPN(GetFileWithoutExtension(sline))
                    lblSearch.Text = "Searching Part Number " & sline & "..."
                    If chkLatText.CheckState = CheckState.Unchecked Or GetLatestRevPN(GetPNRoot(ltdesc)) = ltdesc Then
                        For i = 0 To frmNull.lstFile.Items.Count - 1
                            ltnote = UCase(frmNull.lstFile.Items(i).ToString)
                            If special = 0 Then
                                If InStr(ltnote, seg1) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(ltdesc)     'icon red if incomplete
                                    arr(1) = DisplayPN(ltdesc)
                                    arr(4) = ReturnDescription(ltdesc)
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(ltdesc))
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 1 Then
                                If InStr(ltnote, seg1) > 0 And InStr(ltnote, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(ltdesc)     'icon red if incomplete
                                    arr(1) = DisplayPN(ltdesc)
                                    arr(4) = ReturnDescription(ltdesc)
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(ltdesc))
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 2 Then
                                If InStr(ltnote, seg1) > 0 Or InStr(ltnote, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(ltdesc)     'icon red if incomplete
                                    arr(1) = DisplayPN(ltdesc)
                                    arr(4) = ReturnDescription(ltdesc)
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(ltdesc))
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            End If
                        Next i
                    End If
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                    sline = UCase(ndir)
                    If cancelflag = True Then Exit While
                End While
            End If
            '--------------------
            'supplier entries
            If Check7.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Supplier records carry no part number. A row shows "Supplier: " and the file
                ' name, and its description is the value LoadStrParam reads for "Name=" from the
                ' same file. The colour is fixed white instead of a status colour, and no
                ' latest-revision filter applies.
                File1.Path = DBPath & "Suppliers\"
                ProgBar.Value = 0
                ProgBar.Maximum = File1.Items.Count
                sline = UCase(fdir(DBPath & "Suppliers\*.*"))
                While sline <> ""
                    LoadfiletoList(DBPath & "Suppliers\" & sline, frmNull.lstFile)
                    sline = GetFileWithoutExtension(sline)
                    lblSearch.Text = "Searching Supplier " & sline & "..."
                    For i = 0 To frmNull.lstFile.Items.Count - 1
                        ltnote = UCase(frmNull.lstFile.Items(i).ToString)
                        If special = 0 Then
                            If InStr(ltnote, seg1) > 0 Then
                                ltdesc = LoadStrParam("Name=", frmNull.lstFile)
                                If ShowPartsIcons Then arr(0) = ImageList1.Images.Item(2)     'icon red if incomplete
                                arr(1) = "Supplier: " & sline
                                arr(4) = ltdesc
                                GridWhr.Rows.Add(arr)
                                GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = System.Drawing.Color.White
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        ElseIf special = 1 Then
                            If InStr(ltnote, seg1) > 0 And InStr(ltnote, seg2) > 0 Then
                                ltdesc = LoadStrParam("Name=", frmNull.lstFile)
                                If ShowPartsIcons Then arr(0) = ImageList1.Images.Item(2)     'icon red if incomplete
                                arr(1) = "Supplier: " & sline
                                arr(4) = ltdesc
                                GridWhr.Rows.Add(arr)
                                GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = System.Drawing.Color.White
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        ElseIf special = 2 Then
                            If InStr(ltnote, seg1) > 0 Or InStr(ltnote, seg2) > 0 Then
                                ltdesc = LoadStrParam("Name=", frmNull.lstFile)
                                If ShowPartsIcons Then arr(0) = ImageList1.Images.Item(2)     'icon red if incomplete
                                arr(1) = "Supplier: " & sline
                                arr(4) = ltdesc
                                GridWhr.Rows.Add(arr)
                                GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = System.Drawing.Color.White
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    Next i
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                    sline = UCase(ndir)
                    If cancelflag = True Then Exit While
                End While
            End If


            ' Part attributes are searched per prefix. Each entry of lstPrefixes is reduced to its
            ' prefix, LoadPrefixtoList fills lstParts with that prefix's parts, and GetPartAttribs
            ' supplies each part's description, note and status. The bar moves once per prefix,
            ' against a Maximum taken from File1's entry count for parts\.
            If Check12.CheckState = System.Windows.Forms.CheckState.Checked Or _
                Check13.CheckState = System.Windows.Forms.CheckState.Checked Then        ' Parts
                File1.Path = DBPath & "parts\"
                ProgBar.Maximum = File1.Items.Count
                For i = 0 To lstPrefixes.Items.Count - 1
                    pnx = lstPrefixes.Items(i).ToString
                    sline = GetPNPrfx(pnx)                          'prefix means the first part of the part number before the first "_"
                    LoadPrefixtoList(sline, lstParts, True)

                    Cursor.Current = Cursors.WaitCursor

                    For j = 0 To lstParts.Items.Count - 1

                        pnx = lstParts.Items(j).ToString()
                        sline = getpnfromline(pnx)
                        pa = GetPartAttribs(sline)
                        lblSearch.Text = "Searching P/N " & DisplayPN2(pa.pn) & "..."

                        ' Parts filtered out as older revisions jump to nextj, so they still reach
                        ' the DoEvents call and the cancel check.
                        If Not (chkLatText.CheckState = CheckState.Unchecked Or GetLatestRevPN(GetPNRoot(pa.pn)) = pa.pn) Then GoTo nextj

                        If Check12.CheckState = System.Windows.Forms.CheckState.Checked Then    'include description field for search
                            ltdesc = UCase(pa.desc)

                            If special = 0 Then
                                If InStr(ltdesc, seg1) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                    arr(1) = DisplayPN2(pa.pn)
                                    arr(4) = pa.desc
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 1 Then
                                If InStr(ltdesc, seg1) > 0 And InStr(ltdesc, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                    arr(1) = DisplayPN2(pa.pn)
                                    arr(4) = pa.desc
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 2 Then
                                If InStr(ltdesc, seg1) > 0 Or InStr(ltdesc, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                    arr(1) = DisplayPN2(pa.pn)
                                    arr(4) = pa.desc
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            End If

                        End If

                        ' Description and note are tested independently, so a part matching in
                        ' both is listed twice; the row always shows the description.
                        If Check13.CheckState = System.Windows.Forms.CheckState.Checked Then    'include notes field for search
                            ltnote = UCase(pa.note)

                            If special = 0 Then
                                If InStr(ltnote, seg1) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                    arr(1) = DisplayPN2(pa.pn)
                                    arr(4) = pa.desc
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 1 Then
                                If InStr(ltnote, seg1) > 0 And InStr(ltnote, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                    arr(1) = DisplayPN2(pa.pn)
                                    arr(4) = pa.desc
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            ElseIf special = 2 Then
                                If InStr(ltnote, seg1) > 0 Or InStr(ltnote, seg2) > 0 Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                    arr(1) = DisplayPN2(pa.pn)
                                    arr(4) = pa.desc
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            End If

                        End If

nextj:
                        System.Windows.Forms.Application.DoEvents()
                        ' Cancel ends the part loop, and the check after it ends the prefix loop
                        ' as well.
                        If cancelflag = True Then Exit For
                    Next j
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                    If cancelflag = True Then Exit For
                Next i
            End If  ' Part and/or note text

            If cancelflag = True Then
                lblSearch.Text = "Search Cancelled."
                ProgBar.Value = 0
            Else
                If GridWhr.Rows.Count > 0 Then
                    lblSearch.Text = "Search Complete.  '" & Text2.Text & "'" & " found in " & Trim(Str(GridWhr.Rows.Count)) & " Part Numbers."
                Else
                    lblSearch.Text = "Search Complete.  '" & Text2.Text & "'" & " not found in any Part Number."
                End If
            End If
            ' IncludeRev goes back to its value from before the text search.
            IncludeRev = keeprev

        ElseIf TabStrip1.SelectedTab.Name = TabPage2.Name Then                         ' For compliance, assignments, uom, source code and status

            ''''''''''''''''''''''''''''''''''''''''''''''''''''
            'this part of the code searches for assignments
            If Check10.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Compliance files are named after parts. A part is listed when a whole line of
                ' its file equals cmbList.Text, case ignored; a line that merely contains it does
                ' not count. Each equal line adds a row, and the duplicate removal below keeps one
                ' per shown part.
                File1.Path = DBPath & "parts\Compliances\"
                ProgBar.Maximum = File1.Items.Count

                sline = UCase(fdir(DBPath & "parts\Compliances\*.*"))
                While sline <> ""
                    LoadfiletoList(DBPath & "parts\Compliances\" & sline, frmNull.lstFile)
                    sline = GetFileWithoutExtension(sline)
                    sPn = ConverDocToPN(sline)
                    lblSearch.Text = "Searching P/N " & sPn & "..."

                    For i = 0 To frmNull.lstFile.Items.Count - 1
                        sline = UCase(frmNull.lstFile.Items(i).ToString)
                        If sline = UCase(cmbList.Text) Then
                            If ShowPartsIcons Then arr(0) = GetGridItemIcon(sPn)      'icon red if incomplete
                            arr(1) = DisplayPN2(sPn)
                            arr(4) = ReturnDescription(sPn)
                            GridWhr.Rows.Add(arr)
                            GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(sPn))
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Next
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                    sline = UCase(ndir)
                    If cancelflag = True Then Exit While
                End While
            ElseIf Check11.CheckState = System.Windows.Forms.CheckState.Checked Then                        'else assignments
                ' Assignments use the same whole-line match over the files in CONFIG\Assignments.
                ' Because this is an ElseIf chain, only the first checked option among compliance,
                ' assignment, UOM and the rest is searched.
                File1.Path = DBPath & "CONFIG\Assignments\"
                ProgBar.Maximum = File1.Items.Count

                sline = UCase(fdir(DBPath & "CONFIG\Assignments\*.*"))
                While sline <> ""
                    LoadfiletoList(DBPath & "CONFIG\Assignments\" & sline, frmNull.lstFile)
                    sline = GetFileWithoutExtension(sline)
                    sPn = ConverDocToPN(sline)
                    lblSearch.Text = "Searching P/N " & sPn & "..."

                    For i = 0 To frmNull.lstFile.Items.Count - 1
                        sline = UCase(frmNull.lstFile.Items(i).ToString)
                        If sline = UCase(cmbList.Text) Then
                            If ShowPartsIcons Then arr(0) = GetGridItemIcon(sPn)      'icon red if incomplete
                            arr(1) = DisplayPN2(sPn)
                            arr(4) = ReturnDescription(sPn)
                            GridWhr.Rows.Add(arr)
                            GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(sPn))
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Next
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                    sline = UCase(ndir)
                    If cancelflag = True Then Exit While
                End While
            ElseIf ChkUOM.CheckState = System.Windows.Forms.CheckState.Checked Then              'if looking for unit of measure(UOM)

                ' UOM compares each part's trimmed, upper-cased unit with the upper-cased
                ' cmbList.Text.
                File1.Path = DBPath & "parts\"
                ProgBar.Maximum = File1.Items.Count

                For i = 0 To lstPrefixes.Items.Count - 1
                    pnx = lstPrefixes.Items(i).ToString()
                    sline = GetPNPrfx(pnx)
                    LoadPrefixtoList(sline, lstParts, True)
                    Cursor.Current = Cursors.WaitCursor
                    For j = 0 To lstParts.Items.Count - 1
                        If IncludeRev = False Then
                            ' Without IncludeRev, every revision is replaced by the latest
                            ' revision of its root, so a part with three revisions yields the same
                            ' row three times. k is still True, so the removal below keeps one of
                            ' them.
                            sline = GetLatestRevPN(GetPNRoot(getpnfromline(lstParts.Items(j).ToString)))
                            pa = GetPartAttribs(sline)
                            lblSearch.Text = "Searching P/N " & DisplayPN2(pa.pn) & "..."
                            If Trim(UCase(pa.uom)) = UCase(cmbList.Text) Then
                                If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)
                                arr(1) = DisplayPN2(pa.pn)
                                arr(4) = pa.desc
                                GridWhr.Rows.Add(arr)
                                GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        Else
                            ' With IncludeRev, each revision is read as listed and shown as pa.pn
                            ' rather than through DisplayPN2.
                            pa = GetPartAttribs(getpnfromline(lstParts.Items(j).ToString))
                            lblSearch.Text = "Searching P/N " & pa.pn & "..."
                            If Trim(UCase(pa.uom)) = UCase(cmbList.Text) Then
                                If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                arr(1) = pa.pn
                                arr(4) = pa.desc
                                GridWhr.Rows.Add(arr)
                                GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                            End If
                        End If
                        System.Windows.Forms.Application.DoEvents()
                        If cancelflag = True Then Exit For
                    Next j
                    If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                    If cancelflag = True Then Exit For
                Next i
            Else                                                                'this is for looking for source code or status
                If chkECO.CheckState = CheckState.Checked Then
                    ' Searching in ECO Project Files 
                    File1.Path = DBPath & "ECO\"
                    ' The bar moves once per ECO file, against File1's entry count for the ECO
                    ' folder.
                    ProgBar.Maximum = File1.Items.Count
                    sline = ""
                    line = ""

                    ' Each ECO file is read as records separated by "*****" lines. "-BEGREV-"
                    ' gives the part and "-IMPREF-" the reference value, and the part is listed
                    ' once both are known and the reference equals cmbList.Text, case ignored.
                    For Each s As String In My.Computer.FileSystem.GetFiles( _
                                        DBPath & "ECO\", _
                                        FileIO.SearchOption.SearchTopLevelOnly, "*.ECO")

                        Dim fname As String = UCase(s)

                        LoadfiletoList(fname, lstTemp)

                        For i = 0 To lstTemp.Items.Count - 1
                            pnx = lstTemp.Items(i).ToString()

                            If pnx = "*****" Then
                                sline = ""
                                line = ""
                            ElseIf Len(pnx) > 8 Then
                                If VB.Left(pnx, 8) = "-BEGREV-" Then
                                    sPn = GetRightOf(pnx, "-BEGREV-")
                                    sline = sPn
                                End If
                                If VB.Left(pnx, 8) = "-IMPREF-" Then
                                    sPn = GetRightOf(pnx, "-IMPREF-")
                                    line = sPn
                                End If
                            End If

                            ' The pair is checked after every line, so the two markers may come in
                            ' either order. A pair that does not match is kept until a record
                            ' break or a later marker overwrites it.
                            If sline <> "" And line <> "" Then
                                If UCase(line) = UCase(cmbList.Text) Then
                                    If ShowPartsIcons Then arr(0) = GetGridItemIcon(sline)
                                    arr(1) = DisplayPN2(sline)
                                    arr(4) = ReturnDescription(sline)
                                    GridWhr.Rows.Add(arr)
                                    GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(sline))
                                    System.Windows.Forms.Application.DoEvents()
                                    ' Clearing both after a hit stops the rest of the same record
                                    ' from adding the part again.
                                    sline = ""
                                    line = ""
                                End If
                            End If
                        Next i
                        If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                        If cancelflag = True Then Exit For
                    Next

                Else
                    ' Status (Check8) or source code (Check9) is matched per part in the same
                    ' prefix walk as UOM. Status is trimmed before the compare and source code is
                    ' not. If neither box is checked, parts are read but none is listed.
                    File1.Path = DBPath & "parts\"
                    ProgBar.Maximum = File1.Items.Count

                    For i = 0 To lstPrefixes.Items.Count - 1
                        pnx = lstPrefixes.Items(i).ToString()
                        sline = GetPNPrfx(pnx)
                        LoadPrefixtoList(sline, lstParts, True)
                        Cursor.Current = Cursors.WaitCursor
                        For j = 0 To lstParts.Items.Count - 1
                            If IncludeRev = False Then
                                sline = GetLatestRevPN(GetPNRoot(getpnfromline(lstParts.Items(j).ToString)))
                                pa = GetPartAttribs(sline)
                                lblSearch.Text = "Searching P/N " & DisplayPN2(pa.pn) & "..."
                                If Check8.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    If Trim(UCase(pa.status)) = UCase(cmbList.Text) Then
                                        If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)
                                        arr(1) = DisplayPN2(pa.pn)
                                        arr(4) = pa.desc
                                        GridWhr.Rows.Add(arr)
                                        GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                        System.Windows.Forms.Application.DoEvents()
                                    End If
                                ElseIf Check9.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    If UCase(pa.srccode) = UCase(cmbList.Text) Then
                                        If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)
                                        arr(1) = DisplayPN2(pa.pn)
                                        arr(4) = pa.desc
                                        GridWhr.Rows.Add(arr)
                                        GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                        System.Windows.Forms.Application.DoEvents()
                                    End If
                                End If
                            Else
                                pa = GetPartAttribs(getpnfromline(lstParts.Items(j).ToString))
                                lblSearch.Text = "Searching P/N " & pa.pn & "..."
                                If Check8.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    If Trim(UCase(pa.status)) = UCase(cmbList.Text) Then
                                        If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                        arr(1) = pa.pn
                                        arr(4) = pa.desc
                                        GridWhr.Rows.Add(arr)
                                        GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                    End If
                                ElseIf Check9.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    If UCase(pa.srccode) = UCase(cmbList.Text) Then
                                        If ShowPartsIcons Then arr(0) = GetGridItemIcon(pa.pn)      'icon red if incomplete
                                        arr(1) = pa.pn
                                        arr(4) = pa.desc
                                        GridWhr.Rows.Add(arr)
                                        GridWhr.Item(1, GridWhr.Rows.Count - 1).Style.BackColor = GetStatColor(pa.status)
                                        System.Windows.Forms.Application.DoEvents()
                                    End If
                                End If
                            End If
                            System.Windows.Forms.Application.DoEvents()
                            If cancelflag = True Then Exit For
                        Next j
                        If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value += 1
                        If cancelflag = True Then Exit For
                    Next i
                End If
            End If

            If cancelflag = True Then
                lblSearch.Text = "Search Cancelled."
                ProgBar.Value = 0
            Else
                If GridWhr.Rows.Count > 0 Then
                    lblSearch.Text = "Search Complete.  '" & cmbList.Text & "'" & " found in " & Trim(Str(GridWhr.Rows.Count)) & " Part Numbers."
                Else
                    lblSearch.Text = "Search Complete.  '" & cmbList.Text & "'" & " not found in any Part Number."
                End If
            End If

        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Remove any duplicate parts
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        refresh = False
        ' Rows count as duplicates when their column-1 text is equal, and the first one in grid
        ' order is kept.
        If k Then
jloop:
            For i = 0 To GridWhr.Rows.Count - 1
                sline = GridWhr.Rows.Item(i).Cells(1).Value.ToString
                For j = i + 1 To GridWhr.Rows.Count - 1
                    If sline = GridWhr.Rows.Item(j).Cells(1).Value.ToString Then
                        GridWhr.Rows.RemoveAt(j)
                        refresh = True
                        ' RemoveAt shifts the later rows, while both For bounds were fixed when
                        ' the loops began. The scan therefore restarts from the top after every
                        ' removal, so no row is skipped or read past the end.
                        GoTo jloop
                    End If
                Next j
            Next i
        End If

        ' When rows were removed, the message is rewritten with the reduced count.
        If refresh Then                                                     ' Show if parts were removed
            If TabStrip1.SelectedTab.Name = TabPage1.Name Then
                lblSearch.Text = "Search Complete.  '" & Text1.Text & " 'found in " & Trim(Str(GridWhr.Rows.Count)) & " BOMs."
            ElseIf TabStrip1.SelectedTab.Name = TabPage2.Name Then
                lblSearch.Text = "Search Complete.  '" & cmbList.Text & "'" & " found in " & Trim(Str(GridWhr.Rows.Count)) & " Part Numbers."
            ElseIf TabStrip1.SelectedTab.Name = TabPage3.Name Then
                lblSearch.Text = "Search Complete.  '" & Text2.Text & "'" & " found in " & Trim(Str(GridWhr.Rows.Count)) & " Part Numbers."
            End If
        End If
' Every path except the early exit in the category loop ends here. The progress bar, both flags,
' the search button, Text1 and the cursor are reset, and Cancel turns back into Exit.
nosub:

        ProgBar.Value = 0
        searchinprogress = False
        cancelflag = False
        cmdSearch.Enabled = True
        cmdCancel.Text = "Exit"
        Text1.Enabled = True
        Cursor.Current = Cursors.Default

    End Sub

End Class
