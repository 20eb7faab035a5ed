' Searches every BOM file in the boms folder under DBPath for lines that use given part numbers or
' a given quantity, and lists the matches in a grid. searchallboms reads each *.BOM file line by
' line and matches lines either by quantity (field 2) or against the items of a list (field 1).
' For each match it adds rows that name the BOM and, in most output modes, the matched child part,
' colouring each part cell by status. The search shares cancelflag and searchinprogress with the
' rest of the form: cancelflag is polled between files, and searchinprogress and the disabled
' controls are restored on every exit. The check box handlers keep groups of option boxes mutually
' exclusive and enable cmdSearch only when a search is possible.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Friend Class frmWhere
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Polled once before each BOM file is read. searchallboms resets it to False at start, and a
    ''' True value ends the scan with the "Search Cancelled." message.
    ''' </summary>
    Private cancelflag As Boolean
    Private closeflag As Boolean
    ''' <summary>
    ''' Adds result rows to grdout. In list mode, each item of searchlist is compared with field 1
    ''' of every BOM line; in quantity mode (chkqty checked) searchlist is not read. The count r
    ''' feeds the final status message. What r counts depends on the mode: matched lines in quantity
    ''' mode, BOM files in range mode, and matched lines again in plain list mode.
    ''' </summary>
    Sub searchallboms(ByRef grdout As System.Windows.Forms.DataGridView, ByVal searchlist As System.Windows.Forms.ListBox)
        ' A failing statement, such as an unreadable BOM file or a missing boms folder, ends the
        ' search at SearchError. That handler reports the error and re-enables the controls.
        On Error GoTo SearchError
        ' Grid row buffer, reused for every row: 0 icon, 1 part number, 2 field 6 of the part
        ' info, 3 quantity, 4 description. Element 5 is never assigned. With ShowPartsIcons off,
        ' element 0 is never assigned either and stays Nothing.
        Dim temparr(5) As Object
        Dim r As Integer, i As Integer, TestStr As String
        Dim mypn As String, rootpn As String, dispnum As String, docrootnum As String
        Dim mystr As String, docnum As String, partnum As String, qty As String
        Dim revlev As String, installqty As String, parfrdoc As String, docfrpar As String
        Dim StrCmp As String, doculevel As String
        Dim Lines() As String = Nothing
        Dim latestrev As Boolean, stopsearch As Boolean, j As Integer

        cancelflag = False
        searchinprogress = True
        ' The upper-cased search text is what the completion messages echo back.
        Text1.Text = VB.UCase(Text1.Text)
        Text1.Enabled = False
        Label2.Text = "Used in BOMS:"
        cmdSearch.Enabled = False
        cmdCancel.Text = "Cancel"
        r = 0
        ' The wait cursor and DoEvents let the form repaint the disabled controls before the long
        ' loop starts.
        Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        ' Setting File1's path fills its item list. That count becomes the progress maximum, while
        ' the loops below take their files from GetFiles.
        File1.Path = DBPath & "boms\"
        ProgBar.Maximum = File1.Items.Count
        ProgBar.Value = 0

        ' A BOM file whose base name is empty is deleted before the scan, so it is never among the
        ' files read.
        If (File.Exists(DBPath & "boms\" & ".BOM")) Then
            File.Delete(DBPath & "boms\" & ".BOM")
        End If
        lblSearch.Text = "Searching BOMs..."
        'get list 
        If chkqty.CheckState = 1 Then
            ' Quantity mode. This whole branch ends in Exit Sub, so the list search below runs
            ' only when chkqty is unchecked.
            For Each foundfile As String In My.Computer.FileSystem.GetFiles(
               DBPath & "boms\", FileIO.SearchOption.SearchTopLevelOnly, "*.BOM")
                ' Cancellation is checked per file, not per line, so a cancel takes effect only
                ' after the current file is finished.
                If cancelflag = True Then
                    stopsearch = True
                    Exit For
                End If
                ' True means the BOM header row for this file has not been written yet. Each new
                ' file starts with it set to True.
                latestrev = True
                Lines = Nothing

                ' An empty file gives a zero-length array, so the line loop is skipped for it.
                Lines = File.ReadAllLines(foundfile)

                For i = 0 To Lines.GetLength(0) - 1
                    ' The numeric value of field 2 is compared with WhereQty. For example, a line
                    ' whose field 2 is "4" matches when WhereQty is 4. Val of a non-numeric field
                    ' gives 0.
                    If (Val(GetLineArg(Lines(i), 2)) = WhereQty) Then
                        mystr = GetLineArg(Lines(i), 1)
                        qty = GetLineArg(Lines(i), 2)
                        ' The BOM's own document number comes from its file name, not from its
                        ' content.
                        ' In this mode document numbers come from the upper-cased file name (the
                        ' path itself is read as it is: file names are case-sensitive on Mono).
                        docnum = ConverDocToPN(getfilefrompath(GetFileWithoutExtension(UCase(foundfile))))
                        ' The matched child is field 1 of the line. Its column-2 value is field 6
                        ' of its part info, and the BOM's own column-2 value is field 6 of the
                        ' BOM's part info.
                        parfrdoc = ConverDocToPN(mystr)
                        revlev = GetPnInfo(parfrdoc)
                        installqty = GetLineArg(revlev, 6)
                        revlev = GetPnInfo(docnum)
                        doculevel = GetLineArg(revlev, 6)
                        'check that pn exists
                        If (IncludeRev) Then
                            ' With IncludeRev the numbers are shown exactly as converted.
                            ' Otherwise the root and revision are shown separately.
                            docfrpar = docnum
                            mypn = parfrdoc
                        Else
                            ' For example, if GetPNRev gives "B" and GetPNRoot gives "1000", the
                            ' text shown is "1000, Rev B". An empty revision gives "1000, No rev".
                            StrCmp = GetPNRev(docnum)
                            If StrCmp = "" Then StrCmp = ", No rev" Else StrCmp = ", Rev " & StrCmp
                            docfrpar = GetPNRoot(docnum) & StrCmp

                            StrCmp = GetPNRev(parfrdoc)
                            If StrCmp = "" Then StrCmp = ", No rev" Else StrCmp = ", Rev " & StrCmp
                            mypn = GetPNRoot(parfrdoc) & StrCmp
                        End If
                        ' The first match in a file writes two rows: the BOM itself, with column 3
                        ' left empty, then the child indented by four spaces. Later matches in the
                        ' same file write only the indented child row. r rises once per matched
                        ' line.
                        If (latestrev = True) Then
                            If chkLatest.CheckState = 0 Then

                                If ShowPartsIcons Then
                                    temparr(0) = GetGridItemIcon(docnum)
                                End If
                                temparr(1) = docfrpar
                                temparr(2) = doculevel
                                temparr(3) = ""
                                temparr(4) = ReturnDescription(docnum)
                                grdout.Rows.Add(temparr)
                                ' Only column 1, the part number cell, is coloured by the part's
                                ' status.
                                grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(docnum))

                                If ShowPartsIcons Then
                                    temparr(0) = GetGridItemIcon(parfrdoc)
                                End If
                                temparr(1) = "    " & mypn
                                temparr(2) = installqty
                                temparr(3) = qty
                                temparr(4) = ReturnDescription(parfrdoc)
                                grdout.Rows.Add(temparr)
                                grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                ' Once the header row is written, the flag stays False for the
                                ' rest of this file.
                                latestrev = False
                                r = r + 1
                            Else
                                ' With chkLatest checked, rows are written only when this BOM's
                                ' number equals the latest revision of its root. If not, nothing
                                ' is added and the flag stays True. Each later match in the same
                                ' file then repeats the same test and also fails.
                                If GetLatestRevPN(GetPNRoot(docnum)) = docnum Then

                                    If ShowPartsIcons Then
                                        temparr(0) = GetGridItemIcon(docnum)
                                    End If
                                    temparr(1) = docfrpar
                                    temparr(2) = doculevel
                                    temparr(3) = ""
                                    temparr(4) = ReturnDescription(docnum)
                                    grdout.Rows.Add(temparr)
                                    grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(docnum))

                                    If ShowPartsIcons Then
                                        temparr(0) = GetGridItemIcon(parfrdoc)
                                    End If
                                    temparr(1) = "    " & mypn
                                    temparr(2) = installqty
                                    temparr(3) = qty
                                    temparr(4) = ReturnDescription(parfrdoc)
                                    grdout.Rows.Add(temparr)
                                    grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                    latestrev = False
                                    r = r + 1
                                End If
                            End If
                        Else
                            If chkLatest.CheckState = 0 Then
                                If ShowPartsIcons Then
                                    temparr(0) = GetGridItemIcon(parfrdoc)
                                End If
                                temparr(1) = "    " & mypn
                                temparr(2) = installqty
                                temparr(3) = qty
                                temparr(4) = ReturnDescription(parfrdoc)
                                grdout.Rows.Add(temparr)
                                grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                latestrev = False
                                r = r + 1
                            Else
                                ' Even in the child-only branch, the latest-revision test applies
                                ' to the BOM (docnum), not to the child part.
                                If GetLatestRevPN(GetPNRoot(docnum)) = docnum Then
                                    If ShowPartsIcons Then
                                        temparr(0) = GetGridItemIcon(parfrdoc)
                                    End If
                                    temparr(1) = "    " & mypn
                                    temparr(2) = installqty
                                    temparr(3) = qty
                                    temparr(4) = ReturnDescription(parfrdoc)
                                    grdout.Rows.Add(temparr)
                                    grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                    latestrev = False
                                    r = r + 1
                                End If
                            End If
                        End If

                    End If


                Next 'Lines

                ' The guard keeps the bar within range, because its maximum comes from File1 while
                ' the files come from GetFiles.
                If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value = ProgBar.Value + 1
                ' Yielding after each file keeps the form responsive and lets UI events run before
                ' cancelflag is polled again.
                System.Windows.Forms.Application.DoEvents()
            Next
            Cursor.Current = Cursors.Default
            If stopsearch = False Then
                If chkqty.CheckState = 1 Then
                    lblSearch.Text = "Search Complete.  " & VB.Trim(Str(r)) & " instances of Qty '" & Text1.Text & "' found in BOMs."
                ElseIf chkRange.CheckState = 1 Then
                    lblSearch.Text = "Search Complete.  '" & Text1.Text & " to " & txtPNrange.Text & " 'found in " & VB.Trim(Str(r)) & " BOMs."
                Else
                    lblSearch.Text = "Search Complete.  '" & Text1.Text & " 'found in " & VB.Trim(Str(r)) & " BOMs."
                End If
            Else
                lblSearch.Text = "Search Cancelled."
                ProgBar.Value = 0
            End If
            cmdSearch.Enabled = True
            Text1.Enabled = True
            cmdCancel.Text = "Exit"
            searchinprogress = False
            ' Returns here so that the list-mode loop below never runs after a quantity search.
            Exit Sub
        End If

        ' List mode. Each line of each BOM is tested against every item of searchlist.
        For Each foundfile As String In My.Computer.FileSystem.GetFiles(
           DBPath & "boms\", FileIO.SearchOption.SearchTopLevelOnly, "*.BOM")
            If cancelflag = True Then
                stopsearch = True
                Exit For
            End If
            latestrev = True
            Lines = Nothing
            Lines = File.ReadAllLines(foundfile)

            For i = 0 To Lines.GetLength(0) - 1
                For j = 0 To searchlist.Items.Count - 1
                    ' Matching is exact string equality with field 1. If searchlist holds the same
                    ' number twice, a matching line matches twice and its rows are added twice.
                    TestStr = searchlist.Items(j).ToString
                    If TestStr = GetLineArg(Lines(i), 1) Then

                        mystr = GetLineArg(Lines(i), 1)
                        ' Unlike quantity mode, the file name is used here in its own case.
                        docnum = ConverDocToPN(getfilefrompath(GetFileWithoutExtension(foundfile)))
                        ' Matches in BOMs whose number IsListedPN rejects are skipped entirely.
                        If IsListedPN(docnum) = True Then
                            ' Field 2 of the line is shown in the quantity column (column 3).
                            partnum = GetLineArg(Lines(i), 2)
                            revlev = GetPnInfo(docnum)
                            doculevel = GetLineArg(revlev, 6)
                            'check that pn exists
                            If IncludeRev Then
                                dispnum = docnum
                            Else
                                StrCmp = GetPNRev(docnum)
                                If StrCmp = "" Then StrCmp = ", No rev" Else StrCmp = ", Rev " & StrCmp
                                dispnum = GetPNRoot(docnum) & StrCmp
                            End If
                            parfrdoc = ConverDocToPN(mystr)
                            revlev = GetPnInfo(parfrdoc)
                            installqty = GetLineArg(revlev, 6)

                            If IncludeRev Then
                                rootpn = parfrdoc
                            Else
                                StrCmp = GetPNRev(parfrdoc)
                                If StrCmp = "" Then StrCmp = ", No rev" Else StrCmp = ", Rev " & StrCmp
                                rootpn = GetPNRoot(parfrdoc) & StrCmp
                            End If

                            ' Range mode groups the output like quantity mode: one BOM header row
                            ' per file, then indented child rows. Here r rises only when a header
                            ' row is written, so it counts BOMs, which matches the "found in r
                            ' BOMs" message.
                            If chkRange.CheckState = 1 Then

                                If (latestrev = True) Then
                                    If chkLatest.CheckState = 0 Then
                                        If ShowPartsIcons Then
                                            temparr(0) = GetGridItemIcon(docnum)
                                        End If
                                        temparr(1) = dispnum
                                        temparr(2) = doculevel
                                        temparr(3) = ""
                                        temparr(4) = ReturnDescription(docnum)
                                        grdout.Rows.Add(temparr)
                                        grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(docnum))
                                        r = r + 1
                                        If ShowPartsIcons Then
                                            temparr(0) = GetGridItemIcon(parfrdoc)
                                        End If
                                        temparr(1) = "    " & rootpn
                                        temparr(2) = installqty
                                        temparr(3) = partnum
                                        temparr(4) = ReturnDescription(parfrdoc)
                                        grdout.Rows.Add(temparr)
                                        grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                        latestrev = False
                                    Else
                                        ' The latest-revision filter is the same as in quantity
                                        ' mode. For a BOM that is not the latest revision, the
                                        ' header row is never written and no child rows follow.
                                        If GetLatestRevPN(GetPNRoot(docnum)) = docnum Then
                                            If ShowPartsIcons Then
                                                temparr(0) = GetGridItemIcon(docnum)
                                            End If
                                            temparr(1) = dispnum
                                            temparr(2) = doculevel
                                            temparr(3) = ""
                                            temparr(4) = ReturnDescription(docnum)
                                            grdout.Rows.Add(temparr)
                                            grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(docnum))
                                            r = r + 1
                                            If ShowPartsIcons Then
                                                temparr(0) = GetGridItemIcon(parfrdoc)
                                            End If
                                            temparr(1) = "    " & rootpn
                                            temparr(2) = installqty
                                            temparr(3) = partnum
                                            temparr(4) = ReturnDescription(parfrdoc)
                                            grdout.Rows.Add(temparr)
                                            grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                            latestrev = False
                                        End If
                                    End If
                                Else
                                    If (chkLatest.CheckState = 0) Then
                                        If ShowPartsIcons Then
                                            temparr(0) = GetGridItemIcon(parfrdoc)
                                        End If
                                        temparr(1) = "    " & rootpn
                                        temparr(2) = installqty
                                        temparr(3) = partnum
                                        temparr(4) = ReturnDescription(parfrdoc)
                                        grdout.Rows.Add(temparr)
                                        grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                        latestrev = False
                                    Else
                                        If GetLatestRevPN(GetPNRoot(docnum)) = docnum Then
                                            If ShowPartsIcons Then
                                                temparr(0) = GetGridItemIcon(parfrdoc)
                                            End If
                                            temparr(1) = "    " & rootpn
                                            temparr(2) = installqty
                                            temparr(3) = partnum
                                            temparr(4) = ReturnDescription(parfrdoc)
                                            grdout.Rows.Add(temparr)
                                            grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(parfrdoc))
                                            latestrev = False
                                        End If

                                    End If
                                    If j = searchlist.Items.Count - 1 Then Exit For
                                End If 'if latest rev
                            Else
                                ' Without range mode, each match adds a single flat row for the
                                ' BOM, with field 2 of the matched line in column 3 and no child
                                ' row. r rises per matched line, so a BOM using several listed
                                ' parts is counted more than once.
                                If (chkLatest.CheckState = 0) Then
                                    If ShowPartsIcons Then
                                        temparr(0) = GetGridItemIcon(docnum)
                                    End If
                                    temparr(1) = dispnum
                                    temparr(2) = doculevel
                                    temparr(3) = partnum
                                    temparr(4) = ReturnDescription(docnum)
                                    grdout.Rows.Add(temparr)
                                    grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(docnum))
                                    r = r + 1
                                Else
                                    If GetLatestRevPN(GetPNRoot(docnum)) = docnum Then
                                        If ShowPartsIcons Then
                                            temparr(0) = GetGridItemIcon(docnum)
                                        End If
                                        temparr(1) = dispnum
                                        temparr(2) = doculevel
                                        temparr(3) = partnum
                                        temparr(4) = ReturnDescription(docnum)
                                        grdout.Rows.Add(temparr)
                                        grdout(1, grdout.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(docnum))
                                        r = r + 1
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next  'list
            Next 'Lines

            ' Progress and event handling per file are the same as in quantity mode.
            If ProgBar.Value < ProgBar.Maximum Then ProgBar.Value = ProgBar.Value + 1
            System.Windows.Forms.Application.DoEvents()
        Next
        Cursor.Current = Cursors.Default
        ' With chkqty unchecked here, only the range and plain messages can appear.
        If stopsearch = False Then
            If chkqty.CheckState = 1 Then
                lblSearch.Text = "Search Complete.  " & VB.Trim(Str(r)) & " instances of Qty '" & Text1.Text & "' found in BOMs."
            ElseIf chkRange.CheckState = 1 Then
                lblSearch.Text = "Search Complete.  '" & Text1.Text & " to " & txtPNrange.Text & " 'found in " & VB.Trim(Str(r)) & " BOMs."
            Else
                lblSearch.Text = "Search Complete.  '" & Text1.Text & " 'found in " & VB.Trim(Str(r)) & " BOMs."
            End If
        Else
            lblSearch.Text = "Search Cancelled."
            ProgBar.Value = 0
        End If
        ' Every exit restores the same controls and clears searchinprogress, so the form can start
        ' a new search.
        cmdSearch.Enabled = True
        Text1.Enabled = True
        cmdCancel.Text = "Exit"
        searchinprogress = False
        Exit Sub
SearchError:
        Cursor.Current = Cursors.Default
        lblSearch.Text = "Search stopped: " & Err.Description
        ' Rows added before the failing statement stay in grdout. Only the progress bar is reset.
        ProgBar.Value = 0
        cmdSearch.Enabled = True
        Text1.Enabled = True
        cmdCancel.Text = "Exit"
        searchinprogress = False
    End Sub
    ''' <summary>
    ''' chkAllBOMs, Check2, Check3 and Check4 form one exclusive group. Checking one clears the
    ''' other three. Those boxes then fire their own CheckStateChanged, but they act only on state
    ''' 1, so they just clear lblSearch. chkLatest is shown only while this box is the selected one.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAllBOMs.CheckStateChanged
        On Error Resume Next

        If chkAllBOMs.CheckState = 1 Then
            Check2.CheckState = 0
            Check3.CheckState = 0
            Check4.CheckState = 0
            chkLatest.Visible = True
        End If
        ' Any option change clears the old result message so it cannot be read as applying to the
        ' new settings.
        lblSearch.Text = ""

    End Sub
    ''' <summary>
    ''' F1 on this box opens the user help.
    ''' </summary>
    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkAllBOMs.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    ''' <summary>
    ''' Hovering sets the shared HelpID to the where-used topic.
    ''' </summary>
    Private Sub Check1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkAllBOMs.MouseMove
        On Error Resume Next

        HelpID = "WhereUsedUtility"
    End Sub
    ''' <summary>
    ''' If the click has just unchecked the only checked box of the group, the sum is 0 and the box
    ''' is checked again. For example, with only chkAllBOMs checked, clicking it makes the sum 0 and
    ''' restores it to 1, so one of the four boxes stays selected.
    ''' </summary>
    Private Sub Check1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkAllBOMs.MouseUp
        On Error Resume Next

        If chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState = 0 Then
            chkAllBOMs.CheckState = 1
        End If
    End Sub
    ''' <summary>
    ''' Check10 and Check11 each choose what fills cmbList and clear the other list-type boxes. With
    ''' On Error Resume Next, a failing step such as an unreadable config file is skipped and the
    ''' remaining steps still run.
    ''' </summary>
    Private Sub Check10_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check10.MouseUp
        On Error Resume Next

        ' Resets the combo's look and text before it is refilled.
        cmbList.DrawMode = System.Windows.Forms.DrawMode.Normal
        cmbList.BackColor = System.Drawing.Color.White
        cmbList.Text = ""
        If Check10.CheckState = 1 Then
            lblList.Text = "Compliances"
            ' Compliances are loaded from CONFIG\COMPL.CFG under DBPath.
            Loadfiletocombo(DBPath & "CONFIG\COMPL.CFG", cmbList)
        Else
            lblList.Text = ""
            cmbList.Items.Clear()
        End If
        ' The other list-type boxes are cleared after the combo is filled, so only one list source
        ' is active at a time.
        Check9.CheckState = 0
        Check8.CheckState = 0
        Check11.CheckState = 0
        ChkUOM.CheckState = 0
        chkECO.CheckState = 0
        cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        ' Because the other five boxes were just cleared, the sum equals Check10's own state.
        ' cmdSearch is therefore enabled only when Check10 is checked and the combo has text.
        If cmbList.Text <> "" And (Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState) > 0 Then
            cmdSearch.Enabled = True
        Else
            cmdSearch.Enabled = False
        End If
        lblSearch.Text = ""
    End Sub
    ''' <summary>
    ''' Fills cmbList with the entries from frmNull.lstPass whose field 3 has bit value 2 set.
    ''' </summary>
    Private Sub Check11_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check11.MouseUp
        On Error Resume Next

        Dim i As Integer
        Dim mystr As String
        Dim tmpval As Integer
        Dim tmpgroup As String

        cmbList.DrawMode = System.Windows.Forms.DrawMode.Normal
        cmbList.BackColor = System.Drawing.Color.White
        cmbList.Text = ""
        If Check11.CheckState = 1 Then
            lblList.Text = "Assignees"
            cmbList.Items.Clear()
            For i = 0 To frmNull.lstPass.Items.Count - 1
                mystr = frmNull.lstPass.Items.Item(i).ToString
                tmpgroup = GetLineArg(mystr, 1)
                ' For example, field 3 "6" gives 6 And 2 = 2, so field 1 is added. Field 3 "5"
                ' gives 0, so it is skipped. A non-numeric field gives 0 through Val.
                tmpval = Val(GetLineArg(mystr, 3))

                If (tmpval And 2) = 2 Then
                    cmbList.Items.Add(tmpgroup)
                End If
            Next
        Else
            lblList.Text = ""
            cmbList.Items.Clear()
        End If
        Check9.CheckState = 0
        Check10.CheckState = 0
        Check8.CheckState = 0
        ChkUOM.CheckState = 0
        chkECO.CheckState = 0
        cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        ' As in Check10_MouseUp, the other boxes were just cleared, so the test reduces to Check11
        ' being checked with text in the combo.
        If cmbList.Text <> "" And (Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState) > 0 Then
            cmdSearch.Enabled = True
        Else
            cmdSearch.Enabled = False
        End If
        lblSearch.Text = ""
    End Sub
    ''' <summary>
    ''' Unlike the list-type boxes, the text-search boxes do not clear each other. cmdSearch is
    ''' enabled when Text2 has text and at least one of Check5, Check6, Check7, Check12 or Check13
    ''' is checked.
    ''' </summary>
    Private Sub Check12_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check12.MouseUp
        On Error Resume Next

        If Text2.Text <> "" And (Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState) > 0 Then
            cmdSearch.Enabled = True
        Else
            cmdSearch.Enabled = False
        End If
        lblSearch.Text = ""
        chkLatText.Visible = False
        ' chkLatText is shown when any of Check5, Check6, Check12 or Check13 is checked. Check7
        ' alone does not show it.
        If (Check5.CheckState + Check6.CheckState + Check12.CheckState + Check13.CheckState) > 0 Then
            chkLatText.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the same enabling and chkLatText rules as Check12_MouseUp.
    ''' </summary>
    Private Sub Check13_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check13.MouseUp
        On Error Resume Next

        If Text2.Text <> "" And (Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState) > 0 Then
            cmdSearch.Enabled = True
        Else
            cmdSearch.Enabled = False
        End If
        lblSearch.Text = ""
        chkLatText.Visible = False
        If (Check5.CheckState + Check6.CheckState + Check12.CheckState + Check13.CheckState) > 0 Then
            chkLatText.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Selecting Check2 clears the rest of the BOM-scope group and hides chkLatest, which is
    ''' offered only with chkAllBOMs.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        On Error Resume Next

        If Check2.CheckState = 1 Then
            chkAllBOMs.CheckState = 0
            Check3.CheckState = 0
            Check4.CheckState = 0
            chkLatest.Visible = False
        End If
        lblSearch.Text = ""
    End Sub
    ''' <summary>
    ''' F1 on this box opens the user help.
    ''' </summary>
    Private Sub Check2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    ''' <summary>
    ''' Hovering sets the shared HelpID to the where-used topic.
    ''' </summary>
    Private Sub Check2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check2.MouseMove
        On Error Resume Next

        HelpID = "WhereUsedUtility"
    End Sub
    ''' <summary>
    ''' Re-checks Check2 if the click would leave none of the four scope boxes checked.
    ''' </summary>
    Private Sub Check2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check2.MouseUp
        On Error Resume Next

        If chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState = 0 Then
            Check2.CheckState = 1
        End If
    End Sub
    ''' <summary>
    ''' Same exclusive-group rule as Check2: the other three scope boxes are cleared and chkLatest
    ''' is hidden.
    ''' </summary>
    Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
        On Error Resume Next

        If Check3.CheckState = 1 Then
            Check2.CheckState = 0
            chkAllBOMs.CheckState = 0
            Check4.CheckState = 0
            chkLatest.Visible = False
        End If
        lblSearch.Text = ""
    End Sub
    ''' <summary>
    ''' F1 on this box opens the user help.
    ''' </summary>
    Private Sub Check3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub Check3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3.MouseMove
        On Error Resume Next

        HelpID = "WhereUsedUtility"
    End Sub
    ''' <summary>
    ''' Re-checks Check3 if the click would leave none of the four scope boxes checked.
    ''' </summary>
    Private Sub Check3_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3.MouseUp
        On Error Resume Next

        If chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState = 0 Then
            Check3.CheckState = 1
        End If
    End Sub
    ''' <summary>
    ''' Same exclusive-group rule for Check4: the other three scope boxes are cleared and chkLatest
    ''' is hidden.
    ''' </summary>
    Private Sub Check4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.CheckStateChanged
        On Error Resume Next

        If Check4.CheckState = 1 Then
            Check2.CheckState = 0
            chkAllBOMs.CheckState = 0
            Check3.CheckState = 0
            chkLatest.Visible = False
        End If
        lblSearch.Text = ""
    End Sub
End Class
