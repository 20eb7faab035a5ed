' Reverses an engineering change order (ECO) on a part number. It swaps the ECO's resulting part
' number back to the original in BOM files, then removes the resulting part from the parts
' masterfile, category lists, BOM store, open-ECO list, documents, supply, compliance,
' notification and assignment files. It then either marks the ECO record as un-implemented or cuts
' it from its file, and resets the restored part's attributes. The work is one long method that
' reuses the shared frmNull.lstFile list as a scratch buffer, loading a file into it, editing it
' and writing it back before the next step reloads it. Progress is shown by making
' frmUndoECO.Picture1 items visible in the order 1, 0, 2, 4, 3, 5, 6, 7, 8.
Imports System.IO

Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' begundo is the part number being restored and endundo is the one the ECO produced.
    ''' keepECOrecord chooses between stamping the ECO record as un-implemented and cutting it out.
    ''' tECOtype ("1LEVEL", "ALLLEVEL", "NOLEVELOPEN") chooses which BOMs are rewritten and which
    ''' documents are removed. The form-level ECOType (1, 2 or 8) separately enables the
    ''' rename-cleanup steps.
    ''' </summary>
    Public Sub UndoPNECO(ByRef begundo As String, ByRef endundo As String, ByVal keepECOrecord As Boolean, ByVal tECOtype As String)
        Dim tPN As String
        Dim tQty As String = ""
        Dim tRefs As String = ""
        Dim varg As String
        Dim i As Integer
        Dim MBRes As MsgBoxResult
        Dim x As Integer
        Dim tstr As String
        Dim startfound As Boolean
        Dim ky As Integer
        Dim RevC As Integer
        Dim tarr() As TreeNode
        Dim fname As String
        Dim filen As String
        Dim newPN As String
        Dim oldPN As String
        Dim expQty As New System.Collections.Generic.List(Of String)
        Dim expRefs As New System.Collections.Generic.List(Of String)

        ' With Resume Next, any failing statement is skipped and the undo carries on. A missing
        ' file or a bad index only drops that single step, never the rest of the sequence.
        On Error Resume Next

        ' Inside this method oldPN is the ECO's result being removed and newPN is the part being
        ' put back, so the names are the reverse of the ECO's own direction.
        oldPN = endundo
        newPN = begundo

        frmUndoECO.clearall()

        ' The form stays disabled and searchinprogress stays True for the whole undo; the flag is
        ' cleared only on the last line.
        Me.Enabled = False

        searchinprogress = True

        ' lstExpBOM, expQty and expRefs are filled together, index for index, so the export loop
        ' further down can pair each BOM with its own quantity and references.
        lstExpBOM.Items.Clear()

        If keepECOrecord Then
            'case where the ECO record is appended instead of completely removed
            LoadfiletoList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(newPN)) & ".ECO", frmNull.lstFile)

            'make sure 5 asterisks are at bottom of record
            If StringInList(frmNull.lstFile, "*****", True, frmNull.lstFile.Items.Count - 3) = -1 Then 'line is not found
                ' The marker is added only when StringInList, searching from about the last three
                ' lines, finds no "*****" line. The file is then rewritten at once, before any
                ' other step runs.
                frmNull.lstFile.Items.Add("*****")
                WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(newPN)) & ".ECO", frmNull.lstFile, False)
            End If
        End If

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' The prefix of oldPN names the parts masterfile parts\<prefix>.DAT that is edited in the
        ' rename branch.
        tPN = GetPNPrfx(oldPN)

        'REVERSE THE EFFECTS OF THE ECO

        If tECOtype = "1LEVEL" Then

            'open bom-expand formNull
            frmNull.Show()
            frmNull.lstSearch.Items.Clear()
            frmNull.lblPN.Text = oldPN
            frmNull.File1.Path = DBPath & "boms\"
            ' The bar's maximum comes from the File1 listing, while the loop below walks GetFiles.
            ' The guard inside the loop keeps Value from passing Maximum if the two counts differ.
            frmNull.ProgBar.Maximum = frmNull.File1.Items.Count
            frmNull.ProgBar.Value = 0
            frmNull.cmdCancel.Enabled = False
            ' A BOM file with an empty name is deleted before the scan, so the loop never loads it
            ' as a BOM for an empty part number.
            If System.IO.File.Exists(DBPath & "boms\.BOM") Then DeleteFile(DBPath & "boms\.BOM", False)

            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DBPath & "boms\", FileIO.SearchOption.SearchTopLevelOnly, "*.BOM")
                Dim lookinPN As String
                foundFile = UCase(foundFile)
                ' Each BOM's owning part number is recovered from its file name, upper-cased, and
                ' used both to reload and to rewrite that BOM.
                lookinPN = UCase(ConverDocToPN(GetFileWithoutExtension(getfilefrompath(foundFile))))
                Application.DoEvents()
                frmNull.lblBOM.Text = lookinPN
                If frmNull.ProgBar.Value < frmNull.ProgBar.Maximum Then frmNull.ProgBar.Value = frmNull.ProgBar.Value + 1
                Call LoadBOMfile(lookinPN, frmNull.lstFile)

                'scan the BOM for the old PN
                For x = 0 To frmNull.lstFile.Items.Count - 1
                    ' replace line if PN matches the one to be removed
                    If oldPN = GetBOMLinePN(frmNull.lstFile.Items.Item(x).ToString) Then
                        frmNull.lstSearch.Items.Add(lookinPN)
                        ' tQty and tRefs are kept per BOM alongside lstExpBOM, so the export
                        ' below adds newPN with each BOM's own values.
                        tQty = GetBOMLineQty(frmNull.lstFile.Items.Item(x).ToString)
                        tRefs = GetBOMLineRefs(frmNull.lstFile.Items.Item(x).ToString)
                        ' Only the part number changes. For example, "oldPN<TB>4<TB>R1,R2" becomes
                        ' "newPN<TB>4<TB>R1,R2", keeping quantity 4 and references R1,R2.
                        frmNull.lstFile.Items.Item(x) = newPN & TB & tQty & TB & tRefs
                        Call WriteBOMFileList(lookinPN, frmNull.lstFile, False)
                        Call Logevent("EDIT", "BOM", lookinPN)
                        ' The single-line If makes all three Adds depend on EXTDATA, so the three
                        ' lists always grow together and stay the same length.
                        If EXTDATA Then lstExpBOM.Items.Add(lookinPN) : expQty.Add(tQty) : expRefs.Add(tRefs)
                        Exit For
                    End If
                Next
            Next
            frmNull.Visible = False

        ElseIf tECOtype = "ALLLEVEL" Then

            ' Row 0 of lstChgAfcts is skipped. A row is processed only when it is not selected and
            ' IncludeRev is on; with IncludeRev off, this branch changes nothing.
            For i = 1 To lstChgAfcts.Items.Count - 1
                ' search all revisions if include-previous-rev-affects is selected
                If Not lstChgAfcts.GetSelected(i) And IncludeRev Then
                    Application.DoEvents()
                    ' The end-revision part number taken from the row text names both the BOM that
                    ' is loaded and the BOM that is rewritten and logged.
                    tstr = GetEndrevFromStr(lstChgAfcts.Items.Item(i).ToString)
                    Call LoadBOMfile(tstr, frmNull.lstFile)
                    For x = 0 To frmNull.lstFile.Items.Count - 1
                        ' replace line if PN matches the one to be removed
                        If oldPN = GetBOMLinePN(frmNull.lstFile.Items.Item(x).ToString) Then
                            tQty = GetBOMLineQty(frmNull.lstFile.Items.Item(x).ToString)
                            tRefs = GetBOMLineRefs(frmNull.lstFile.Items.Item(x).ToString)
                            frmNull.lstFile.Items.Item(x) = newPN & TB & tQty & TB & tRefs
                            Call WriteBOMFileList(tstr, frmNull.lstFile, False)
                            Call Logevent("EDIT", "BOM", tstr)
                            If EXTDATA Then lstExpBOM.Items.Add(tstr) : expQty.Add(tQty) : expRefs.Add(tRefs)
                            Exit For
                        End If
                    Next
                End If
            Next

        End If

        frmUndoECO.Picture1.Item(1).Visible = True
        Application.DoEvents()

        'PNECOUndo in details------------------------------------------------------------------------
        If ECOType = 2 Or ECOType = 8 Or ECOType = 1 Then 'case where PN is renamed

            If EXTDATA Then

                If lstExpBOM.Items.Count > 0 Then

                    For i = 0 To lstExpBOM.Items.Count - 1
                        ' For each rewritten BOM, oldPN is exported as removed and newPN as added,
                        ' using that BOM's quantity and references taken from the same index i.
                        Call ExportBomPartDel(lstExpBOM.Items.Item(i).ToString, oldPN)
                        Call ExportBomPartAdd(lstExpBOM.Items.Item(i).ToString, newPN, expQty(i), expRefs(i))
                    Next
                End If

                frmUndoECO.Picture1.Item(0).Visible = True
                Application.DoEvents()
            End If

            If File.Exists(DBPath & "parts\" & tPN & ".DAT") Then

                'remove old entry in parts masterfile
                frmNull.lstFile.Items.Clear()
                Call LoadPartfileAppendAllRevs(tPN, frmNull.lstFile, False)

                ' RemoveAt shifts later items down, so the scan restarts from index 0 after each
                ' removal until a full pass finds nothing. For example, [A, old, B, old] takes
                ' three passes: the first removes index 1, the second removes the new index 2, and
                ' the third exits.
                Do
                    frmNull.lstFile.Refresh()
                    For i = 0 To frmNull.lstFile.Items.Count - 1
                        If oldPN = GetPartsLinePN(frmNull.lstFile.Items.Item(i).ToString) Then
                            frmNull.lstFile.Items.RemoveAt(i)
                            GoTo rstrt2
                        End If
                    Next i
                    Exit Do
rstrt2:
                Loop
                frmNull.lstFile.Refresh()
                ' The edited list is written back once, after every oldPN line is gone.
                Call WritePartFileList(tPN, frmNull.lstFile, False)
            End If

            Application.DoEvents()
            ' The delete is logged and exported even when the parts masterfile did not exist.
            Call Logevent("DELETE", "PART", oldPN)
            If EXTDATA Then ExportPartListDel(oldPN)

            ' check category files for this PN and replace it with the new PN
            startfound = False
            Call LoadfiletoList(DBPath & "CONFIG\CAT.CFG", lstSorted)
            For x = 0 To lstSorted.Items.Count - 1

                ' load category file
                Call LoadfiletoList(DBPath & "CONFIG\Categories\" & GetLineArg(lstSorted.Items(x).ToString, 1) & ".TXT", lstFile)
                startfound = False
                ' The first pass only sets startfound when the document form of newPN is already
                ' listed in this category. This decides whether the oldPN line is removed or
                ' overwritten.
                For ky = 0 To lstFile.Items.Count - 1
                    If ConverToDocPN(newPN) = GetLineArg(lstFile.Items(ky).ToString, 1) Then
                        startfound = True 'this indicates that this category already has this pn in the list.
                    End If
                Next
                ' Only the first oldPN line in a category is handled. Exit For follows straight
                ' after the RemoveAt or overwrite, so a shifted index is never read again.
                For ky = 0 To lstFile.Items.Count - 1
                    If oldPN = ConverDocToPN(GetLineArg(lstFile.Items(ky).ToString, 1)) Then
                        'first case:  the new PN is already in the documents category so we will just remove the reference to the old pn
                        If startfound Then
                            lstFile.Items.RemoveAt(ky)
                        Else
                            MsgBox("Replaced '" & DisplayPN2(oldPN) & "' in category '" & lstSorted.Items(x).ToString & "' with '" & DisplayPN2(newPN) & "'.")
                            ' Me.lstFile is the same list box as lstFile, so the overwrite changes
                            ' the list that is written just below.
                            Microsoft.VisualBasic.Compatibility.VB6.Support.SetItemString(Me.lstFile, ky, ConverToDocPN(newPN))
                        End If
                        lstFile.Refresh()
                        Call WriteFileList(DBPath & "CONFIG\Categories\" & GetLineArg(lstSorted.Items(x).ToString, 1) & ".TXT", lstFile, False)
                        'refresh the category if it is expanded
                        tarr = frmDocs.TreeView1.Nodes.Find(GetLineArg(lstSorted.Items(x).ToString, 1), True)
                        If tarr(0).IsExpanded Then
                            RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MPLdate", "0")
                            tarr(0).Collapse()
                            tarr(0).Expand()
                        End If
                        Exit For
                    End If
                Next
            Next
        End If

        ' The BOM that oldPN owns is deleted for renames and also for "NOLEVELOPEN".
        If ECOType = 2 Or ECOType = 8 Or ECOType = 1 Or tECOtype = "NOLEVELOPEN" Then

            ' Determine if BOM for original PN needs to be removed
            If File.Exists(DBPath & "boms\" & GetBOMFileName(oldPN) & ".BOM") Then

                If EXTDATA Then

                    LoadBOMfile(oldPN, frmNull.lstFile)
                    ' Before the BOM file goes, each child line is exported as removed from oldPN
                    ' so that the export data matches.
                    For x = 0 To frmNull.lstFile.Items.Count - 1
                        tstr = frmNull.lstFile.Items.Item(x).ToString
                        tstr = GetBOMLinePN(tstr)
                        Call ExportBomPartDel(oldPN, tstr)
                    Next

                End If

                tstr = DBPath & "boms\" & GetBOMFileName(oldPN) & ".BOM"
                DeleteFile(tstr, False)
            End If
        End If

        frmUndoECO.Picture1.Item(2).Visible = True
        Application.DoEvents()

        'case where the part is recorded in an existing ECO record.
        If File.Exists(DBPath & "ECO\" & "OPEN.ECO") Then
            startfound = False
            Call LoadfiletoList(DBPath & "ECO\" & "OPEN.ECO", frmNull.lstFile)
            Do
                For i = 0 To frmNull.lstFile.Items.Count - 1
                    ' A line matches when its trimmed text begins with newPN, compared over
                    ' Len(newPN) characters. Each match is removed and the scan restarts from the
                    ' top.
                    If Strings.Left(Trim(frmNull.lstFile.Items.Item(i).ToString), Len(newPN)) = newPN Then
                        frmNull.lstFile.Items.RemoveAt(i)
                        frmNull.lstFile.Refresh()
                        startfound = True
                        GoTo rstrt4
                    End If
                Next
                Exit Do
rstrt4:
            Loop

            ' OPEN.ECO is rewritten only if a line was removed, but UpdateOpenECOList runs
            ' whenever the file exists.
            If startfound Then WriteFileList(DBPath & "ECO\" & "OPEN.ECO", frmNull.lstFile, False)

            UpdateOpenECOList()
        End If

        frmUndoECO.Picture1.Item(4).Visible = True
        Application.DoEvents()

        'REVERSE ECO RECORD----------------------------------------------------------------------

        ' BEGREV record remains intact, update NEWREV to UNDO.
        If File.Exists(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(newPN)) & ".ECO") Then

            Call LoadfiletoList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(newPN)) & ".ECO", frmNull.lstFile)

            If keepECOrecord Then

                ' The backward scan finds the last "-BEGREV-" line for newPN. GoTo leaves x at
                ' that line; if there is no match, the For ends with x at -1 and the section is
                ' skipped.
                For x = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                    If frmNull.lstFile.Items.Item(x).ToString = "-BEGREV-" & newPN Then GoTo rstrt3
                Next x
rstrt3:
                If x > -1 Then 'section found
                    ' look for NEWREV section
                    For i = x To frmNull.lstFile.Items.Count - 1
                        If InStr(frmNull.lstFile.Items.Item(i).ToString, "-NEWREV-") > 0 Then GoTo rstrt7
                    Next i
rstrt7:
                    If i < frmNull.lstFile.Items.Count Then 'section found
                        'update NEWREV with ~Un-Implemented
                        RevC = 1
                        Do While File.Exists(DBPath & "ECO\APRVLS\" & ConverToDocPN(oldPN) & "~Un-Implemented-" & Trim(Str(RevC)) & ".APR")
                            RevC += 1
                        Loop

                        frmNull.lstFile.Items.Item(i) = frmNull.lstFile.Items.Item(i).ToString & "~Un-Implemented-" & Trim(Str(RevC))

                        'clear CHANGE DESCRIPTION, if present here
                        If Strings.Left(frmNull.lstFile.Items.Item(i + 1).ToString, 8) = "-NEWDSC-" Then frmNull.lstFile.Items.Item(i + 1) = "-NEWDSC-"

                        'set close date
                        For x = i To frmNull.lstFile.Items.Count - 1
                            If frmNull.lstFile.Items.Item(x).ToString = "-CLSDAT-" Then
                                frmNull.lstFile.Items.Item(x) = "-CLSDAT-" & Today & " " & TimeOfDay
                            End If

                            'change user-set (-APPRVD-) to logged-in user
                            If frmNull.lstFile.Items.Item(x).ToString = "-APPRVD-" Then
                                frmNull.lstFile.Items.Item(x) = "-APPRVD-" & UserName
                            End If

                        Next

                        WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(newPN)) & ".ECO", frmNull.lstFile, False)
                    End If
                End If
            Else

                ' Here, the ECO is being undone but the ECO record has to be
                '   physically removed from file
                ListClose.Items.Clear()
                ' The same backward search locates the last "-BEGREV-" for newPN. Everything from
                ' that line onward is dropped.
                For x = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                    If frmNull.lstFile.Items.Item(x).ToString = "-BEGREV-" & newPN Then GoTo rstrt5
                Next x
rstrt5:
                ' find file section for -BEGREV- to be updated
                If x > -1 Then
                    If x < 5 Then
                        DeleteFile(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(newPN)) & ".ECO", False)
                    Else
                        ' create a listbox with contents up to, but not  including the -BEGREV- 
                        For i = 0 To x - 1
                            ListClose.Items.Add(frmNull.lstFile.Items.Item(i))
                        Next i

                        WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(newPN)) & ".ECO", ListClose, False)
                    End If
                End If

                ' This progress marker is shown only when the record is cut out, not when it is
                ' stamped as un-implemented.
                frmUndoECO.Picture1.Item(3).Visible = True
                Application.DoEvents()
            End If      'end reverse ECO
        End If

        'REMOVE DOCUMENTS
        ' Single level edit cancelled: remove documents found for the updated PN.
        If tECOtype = "NOLEVELOPEN" Then
            For x = 0 To NumberOfDocuments - 1	 ' read from docfile each user defined document
                ' Each document type uses column 0 when its column-0 code is "A" or "B"; otherwise
                ' it uses column 1, and only when that column has a name.
                If doc(x, 0, 0) = "A" Or doc(x, 0, 0) = "B" Then	'case that registered doc

                    ' The document is detected for newPN with scandocNOLEVEL, but the path to
                    ' delete is built from oldPN by getanytarget.
                    If scandocNOLEVEL(x, 0, newPN) Then

                        MBRes = MsgBox("Found '" & doc(x, 0, 2) & "' document for '" & DisplayPN2(newPN) & "+update'.  Confirm delete...", MsgBoxStyle.YesNo)
                        If MBRes = MsgBoxResult.Yes Then
                            varg = getanytarget(x, 0, oldPN)

                            ' Directory-type documents need a second confirmation. When flag 17 is
                            ' "1", permissions are cleared first; if that fails, a message is
                            ' shown and deletion is still attempted.
                            If doc(x, 0, 4) = "RPNdir" Or doc(x, 0, 4) = "FPNdir" Then
                                If Directory.Exists(varg) Then
                                    MBRes = MsgBox("WARNING!  You are about to delete all files and folders in directory " & varg & ".  Proceed?", MsgBoxStyle.YesNo)
                                    If MBRes = MsgBoxResult.Yes Then

                                        If doc(x, 0, 17) = "1" Then ' read only is on
                                            If Not SetFolderPermissionsShell(varg, False) Then MsgBox("Error:  Could not set folder permissions in preparation for deletion.")
                                        End If
                                        DeleteFolder(varg)
                                    End If
                                End If
                            Else
                                ' Document files are removed with all their extensions, without
                                ' any further prompt.
                                If File.Exists(varg) Then DeleteAllExtensions(varg, True) 'use no prompt
                            End If

                            ' The by-reference entry is removed under newPN & "+update" only when
                            ' a by-reference path exists and flag 19 is "1".
                            If byrefpathfile(x, 0) <> "" And doc(x, 0, 19) = "1" Then
                                RemoveFromDocByRefArray(CShort(x), 0, newPN & "+update")
                            End If
                        End If
                    End If
                Else

                    If doc(x, 1, 2) <> "" Then
                        ' Column-1 document types are found with scandoc for oldPN, not with
                        ' scandocNOLEVEL.
                        If scandoc(x, 1, oldPN) Then

                            MBRes = MsgBox("Found '" & doc(x, 1, 2) & "' document for '" & DisplayPN2(newPN) & "+update'.  Confirm delete...", MsgBoxStyle.YesNo)
                            If MBRes = MsgBoxResult.Yes Then
                                varg = getanytarget(x, 1, oldPN)

                                If doc(x, 1, 4) = "RPNdir" Or doc(x, 1, 4) = "FPNdir" Then
                                    If Directory.Exists(varg) Then
                                        MBRes = MsgBox("WARNING!  You are about to delete all files and folders in directory " & varg & ".  Proceed?", MsgBoxStyle.YesNo)
                                        If MBRes = MsgBoxResult.Yes Then

                                            If doc(x, 1, 17) = "1" Then ' read only is on
                                                If Not SetFolderPermissionsShell(varg, False) Then MsgBox("Error:  Could not set folder permissions in preparation for deletion.")
                                            End If
                                            DeleteFolder(varg)
                                        End If
                                    End If
                                Else
                                    If File.Exists(varg) Then DeleteAllExtensions(varg, True)
                                End If

                                If byrefpathfile(x, 1) <> "" And doc(x, 1, 19) = "1" Then
                                    RemoveFromDocByRefArray(CShort(x), 1, newPN & "+update")
                                End If
                            End If
                        End If
                    End If
                End If
            Next x
        End If

        ' For renames, the same per-document deletion runs against oldPN's documents, and the
        ' by-reference entry is removed under oldPN itself.
        If ECOType = 2 Or ECOType = 8 Or ECOType = 1 Then 'case where PN is renamed
            For x = 0 To NumberOfDocuments - 1	 ' read from docfile each user defined document
                If doc(x, 0, 0) = "A" Or doc(x, 0, 0) = "B" Then	'case that registered doc
                    If scandoc(x, 0, oldPN) Then
                        MBRes = MsgBox("Found '" & doc(x, 0, 2) & "' document for '" & DisplayPN2(oldPN) & "'.  Confirm delete...", MsgBoxStyle.YesNo)
                        If MBRes = MsgBoxResult.Yes Then
                            varg = getanytarget(x, 0, oldPN)
                            If doc(x, 0, 4) = "RPNdir" Or doc(x, 0, 4) = "FPNdir" Then
                                If Directory.Exists(varg) Then
                                    MBRes = MsgBox("WARNING!  You are about to delete all files and folders in directory " & varg & ".  Proceed?", MsgBoxStyle.YesNo)
                                    If MBRes = MsgBoxResult.Yes Then

                                        If doc(x, 0, 17) = "1" Then ' read only is on
                                            If Not SetFolderPermissionsShell(varg, False) Then MsgBox("Error:  Could not set folder permissions in preparation for deletion.")
                                        End If
                                        DeleteFolder(varg)
                                    End If
                                End If
                            Else
                                If File.Exists(varg) Then DeleteAllExtensions(varg, True) 'use no prompt
                            End If

                            If byrefpathfile(x, 0) <> "" And doc(x, 0, 19) = "1" Then
                                RemoveFromDocByRefArray(CShort(x), 0, oldPN)
                            End If
                        End If
                    End If

                Else

                    If doc(x, 1, 2) <> "" Then
                        If scandoc(x, 1, oldPN) Then
                            MBRes = MsgBox("Found '" & doc(x, 1, 2) & "' document for '" & DisplayPN2(oldPN) & "'.  Confirm delete...", MsgBoxStyle.YesNo)
                            If MBRes = MsgBoxResult.Yes Then
                                varg = getanytarget(x, 1, oldPN)

                                If doc(x, 1, 4) = "RPNdir" Or doc(x, 1, 4) = "FPNdir" Then
                                    If Directory.Exists(varg) Then
                                        MBRes = MsgBox("WARNING!  You are about to delete all files and folders in directory " & varg & ".  Proceed?", MsgBoxStyle.YesNo)
                                        If MBRes = MsgBoxResult.Yes Then

                                            If doc(x, 1, 17) = "1" Then ' read only is on
                                                If Not SetFolderPermissionsShell(varg, False) Then MsgBox("Error:  Could not set folder permissions in preparation for deletion.")
                                            End If
                                            DeleteFolder(varg)
                                        End If
                                    End If
                                Else
                                    If File.Exists(varg) Then DeleteAllExtensions(varg, True)
                                End If

                                ' Now remove the byrefpathfile path reference also.
                                If byrefpathfile(x, 1) <> "" And doc(x, 1, 19) = "1" Then
                                    RemoveFromDocByRefArray(CShort(x), 1, oldPN)
                                End If
                            End If
                        End If
                    End If
                End If
            Next x
        End If

        frmUndoECO.Picture1.Item(5).Visible = True
        Application.DoEvents()

        ' Remove the supply file code if it was found  
        If ECOType = 2 Or ECOType = 8 Or ECOType = 1 Then
            If File.Exists(DBPath & "parts\" & "Supply\" & ConverToDocPN(oldPN) & ".DAT") Then
                DeleteFile(DBPath & "parts\" & "Supply\" & ConverToDocPN(oldPN) & ".DAT", False)
            End If

            'remove any supply documents too.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DBPath & "parts\" & "Supply\Docs\", FileIO.SearchOption.SearchTopLevelOnly, ConverToDocPN(oldPN) & "~*.*")
                DeleteFile(foundFile, False)
            Next

            'remove compliance/custom/datasheets
            fname = DBPath & "parts\Compliances\" & ConverToDocPN(oldPN) & ".DAT"
            ' fdir gives back one matching file name or an empty string. Only that single name is
            ' deleted, and nothing is deleted when it is empty.
            filen = fdir(fname)
            If filen <> "" Then
                fname = DBPath & "parts\Compliances\" & filen
                DeleteFile(fname, False)
            End If

            fname = DBPath & "parts\Custom\" & ConverToDocPN(oldPN) & ".DAT"
            filen = fdir(fname)
            If filen <> "" Then
                fname = DBPath & "parts\Custom\" & filen
                DeleteFile(fname, False)
            End If

            ' The datasheet pattern matches any extension, but only the first name fdir returns is
            ' deleted.
            fname = DBPath & "parts\Datasheets\" & ConverToDocPN(oldPN) & ".*"
            filen = fdir(fname)
            If filen <> "" Then
                fname = DBPath & "parts\Datasheets\" & filen
                DeleteFile(fname, True)
            End If

        End If

        For Each foundFile As String In My.Computer.FileSystem.GetFiles(DBPath & "CONFIG\notifs\", FileIO.SearchOption.SearchTopLevelOnly, "*.DAT")
            ' remove line from file if supersede or obsolete file has pn or newpn in it.
            ' load notif file
            startfound = False
            Call LoadfiletoList(foundFile, frmNull.lstFile)
            Do
                For i = 0 To frmNull.lstFile.Items.Count - 1
                    ' A notification line is removed when field 1 is CmpnyECOname and field 2 is
                    ' the display form of newPN or oldPN. After each removal the scan restarts,
                    ' and the file is rewritten only if something changed.
                    If GetLineArg(frmNull.lstFile.Items.Item(i).ToString, 1) = CmpnyECOname And GetLineArg(frmNull.lstFile.Items.Item(i).ToString, 2) = DisplayPN2(newPN) Then
                        frmNull.lstFile.Items.RemoveAt(i)
                        startfound = True
                        GoTo rstrt14
                    ElseIf GetLineArg(frmNull.lstFile.Items.Item(i).ToString, 1) = CmpnyECOname And GetLineArg(frmNull.lstFile.Items.Item(i).ToString, 2) = DisplayPN2(oldPN) Then
                        frmNull.lstFile.Items.RemoveAt(i)
                        startfound = True
                        GoTo rstrt14
                    End If
                Next
                Exit Do
rstrt14:
            Loop
            frmNull.lstFile.Refresh()

            If startfound Then Call WriteFileList(foundFile, frmNull.lstFile, False)
            Application.DoEvents()
        Next

        ' The notification timer's handler is called directly, with no sender, so notifications
        ' refresh right after the files change.
        frmPDM.TimerNotifs_Tick(Nothing, New System.EventArgs())

        frmUndoECO.Picture1.Item(6).Visible = True
        Application.DoEvents()

        'remove approval file already created---------------------------------------------------------------------
        If keepECOrecord And File.Exists(currentaprvlfile) Then
            'keep logged record of undo
            If RevC = 0 Then
                RevC = 1
                Do While File.Exists(DBPath & "ECO\APRVLS\" & ConverToDocPN(oldPN) & "~Un-Implemented-" & Trim(Str(RevC)) & ".APR")
                    RevC += 1
                Loop
            End If
            FileCopy(currentaprvlfile, DBPath & "ECO\APRVLS\" & ConverToDocPN(oldPN) & "~Un-Implemented-" & Trim(Str(RevC)) & ".APR")
            Application.DoEvents()

            'delete old file
            If File.Exists(DBPath & "ECO\APRVLS\" & ConverToDocPN(oldPN) & "~Un-Implemented-" & Trim(Str(RevC)) & ".APR") Then DeleteFile(currentaprvlfile, False)

        Else

            ' Without keepECOrecord, the current approval file is simply deleted and no
            ' un-implemented copy is kept.
            If File.Exists(currentaprvlfile) Then DeleteFile(currentaprvlfile, False)
        End If

        ' Assignment files for both oldPN and newPN are removed, each only if it exists.
        If File.Exists(DBPath & "CONFIG\Assignments\" & ConverToDocPN(oldPN) & ".DAT") Then

            fname = DBPath & "CONFIG\Assignments\" & ConverToDocPN(oldPN) & ".DAT"
            DeleteFile(fname, False)

        End If

        If File.Exists(DBPath & "CONFIG\Assignments\" & ConverToDocPN(newPN) & ".DAT") Then

            'remove old ASSIGNMENT record
            fname = DBPath & "CONFIG\Assignments\" & ConverToDocPN(newPN) & ".DAT"
            DeleteFile(fname, False)

        End If

        frmUndoECO.Picture1.Item(7).Visible = True
        Application.DoEvents()

        ' The restored part's attributes are read, its status is reset to DefaultStatus under the
        ' current user, and they are saved back.
        CurPart = GetPartAttribs(newPN)
        'restore to default particulars--------------------------------------------------------------------------
        CurPart.status = DefaultStatus
        CurPart.statby = UserName

        ' Only "NOLEVELOPEN" also restores the description, taken from lblOldDesc.
        If tECOtype = "NOLEVELOPEN" Then
            CurPart.desc = lblOldDesc.Text
        End If

        Call SetPartAttribs(CurPart, newPN)

        frmUndoECO.Picture1.Item(8).Visible = True

        RefreshCategoryPN(newPN)

        ' The undo is logged against oldPN, the part number the ECO had produced.
        Call Logevent("UNDO", CmpnyECOname, oldPN)

        Application.DoEvents()

        ' Because of Resume Next, this line is reached even when earlier steps fail, so the flag
        ' is always cleared.
        searchinprogress = False
    End Sub

End Class
