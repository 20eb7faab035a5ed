' Writes part and bill-of-materials change records as small tab-separated files in the ImpExp
' folder under PDM1.DBPath. Each file is named by getseqfile with a timestamp that no file there
' uses yet, plus an extension for the kind of record. Single-record exports write straight into
' that folder. Whole-BOM exports first fill the local SYNC.DAT, then copy it across under a
' sequence name and delete it, so that local file serves as a one-at-a-time slot. Debug mode shows
' the record or skips the export without writing anything, and On Error Resume Next ignores any
' failure.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module ImpExp
    ''' <summary>
    ''' Lives in PDM1.LocalDataPath; while it exists, ExportEntireBOM waits before writing a new
    ''' one.
    ''' </summary>
    Public Const EXPSYNCFILE As String = "SYNC.DAT"
    ''' <summary>
    ''' Builds one part record from the stored attributes of key; expstat picks the field layout,
    ''' and oldrev is used only for REV.
    ''' </summary>
    Public Sub ExportPartListAdd(ByRef key As String, ByRef expstat As String, ByRef oldrev As String)
        Dim filenum As Integer
        Dim cost As String
        cost = ""
        Dim sstock As String
        sstock = ""
        Dim outline As String
        outline = ""

        Dim i As Integer
        On Error Resume Next

        Application.DoEvents()
        Dim pattribs As PARTATTRIB
        pattribs = PDM1.GetPartAttribs(key)
        Application.DoEvents()
        ' An empty unit of measure is exported as EA.
        If pattribs.uom = "" Then pattribs.uom = "EA"
        Dim statusby As String
        statusby = ""
        ' The status-by field is filled only for ON HOLD or a pending ECO; otherwise it stays
        ' empty.
        If pattribs.status = "ON HOLD" Or pattribs.status = PDM1.CmpnyECOname & " pending" Then
            If pattribs.statby = "" Then
                statusby = UCase(Trim(PDM1.GetUserFullName(PDM1.UserName)))
            Else
                statusby = UCase(Trim(pattribs.statby))
            End If
            If statusby <> "" Then
                Dim isp As Integer
                ' Cuts a name to initials, e.g. "FIRST LAST" gives a space at 6, so the result is
                ' "F" plus "L" = "FL"; a name with no space stays whole.
                isp = InStr(statusby, " ")
                If isp > 0 Then
                    statusby = Mid(statusby, 1, 1) & Mid(statusby, isp + 1, 1)
                End If
            End If
        End If
        Dim holdlist As String
        holdlist = ""
        ' LoadCompliances fills frmNull.lstCompliances, which the loop reads next, so this call
        ' must come first.
        PDM1.LoadCompliances(pattribs.pn)
        For i = 0 To frmNull.lstCompliances.Items.Count - 1
            holdlist = holdlist & frmNull.lstCompliances.Items(i).ToString & ","
        Next i
        ' Drops the trailing comma, e.g. items A and B give "A,B".
        If holdlist <> "" Then holdlist = Mid(holdlist, 1, Len(holdlist) - 1)

        ' UPD has 8 fields, REV adds oldrev before the compliance list, and NEW adds cost and
        ' safety stock there instead.
        If expstat = "UPD" Then
            outline = expstat & PDM1.TB & pattribs.pn & PDM1.TB & pattribs.desc & PDM1.TB & pattribs.uom & PDM1.TB & pattribs.srccode & PDM1.TB & statusby & PDM1.TB & pattribs.note & PDM1.TB & holdlist
        ElseIf expstat = "REV" Then
            outline = expstat & PDM1.TB & pattribs.pn & PDM1.TB & pattribs.desc & PDM1.TB & pattribs.uom & PDM1.TB & pattribs.srccode & PDM1.TB & statusby & PDM1.TB & pattribs.note & PDM1.TB & oldrev & PDM1.TB & holdlist
        ElseIf expstat = "NEW" Then
            If pattribs.srccode = "BUY" Then
                cost = "0"
                If Val(cost) > 9999.99 Then
                    MsgBox("Setting cost to $9999.99")
                    cost = "9999.99"
                End If
            End If
            If Val(cost) <= 0 Then
                cost = "0"
            End If
            If pattribs.srccode <> "PHANTOM" Then
                sstock = "0"
                If Val(sstock) > 10000 Then
                    MsgBox("Setting safety stock to 10000")
                    sstock = "10000"
                End If
            End If
            ' Val of an empty or non-numeric string is 0, so both numeric fields end up as at
            ' least "0" and are never blank.
            If Val(sstock) <= 0 Then
                sstock = "0"
            End If
            outline = expstat & PDM1.TB & pattribs.pn & PDM1.TB & pattribs.desc & PDM1.TB & pattribs.uom & PDM1.TB & pattribs.srccode & PDM1.TB & statusby & PDM1.TB & pattribs.note & PDM1.TB & cost & PDM1.TB & sstock & PDM1.TB & holdlist
        End If
        ' In debug mode the record is only shown, and no file is written.
        If PDM1.debugmode = True Then
            MsgBox("Add part: " & outline)
            Exit Sub
        End If
        Dim filename As String
        filename = getseqfile()
        filename = filename & ".PAD"
        filenum = FreeFile()
        FileOpen(filenum, PDM1.DBPath & "ImpExp\" & filename, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        ' Any other expstat leaves outline empty, so the file gets a blank line.
        PrintLine(filenum, outline)
        FileClose(filenum)
    End Sub

    ' we are sending a transaction log across
    Public Sub SyncExportParts()
        Dim filename As String
        On Error Resume Next
        If PDM1.debugmode = True Then
            Exit Sub
        End If
        filename = getseqfile()
        filename = filename & ".PAD"
        ' Copies whatever SYNC.DAT holds under a new .PAD name, then deletes the local file so a
        ' later ExportEntireBOM need not wait; if it is missing, the copy fails silently.
        FileCopy(PDM1.LocalDataPath & EXPSYNCFILE, PDM1.DBPath & "ImpExp\" & filename)
        Application.DoEvents()
        PDM1.DeleteFile((PDM1.LocalDataPath & EXPSYNCFILE), False)
    End Sub
    ' we are sending a transaction log across
    Public Sub SyncExportBOM()
        Dim filename As String
        On Error Resume Next
        If PDM1.debugmode = True Then
            Exit Sub
        End If
        filename = getseqfile()
        filename = filename & ".BAD"
        ' Same hand-off as SyncExportParts, but under a .BAD name.
        FileCopy(PDM1.LocalDataPath & EXPSYNCFILE, PDM1.DBPath & "ImpExp\" & filename)
        Application.DoEvents()
        PDM1.DeleteFile((PDM1.LocalDataPath & EXPSYNCFILE), False)
    End Sub
    Public Sub ExportPartListDel(ByRef key As String)
        Dim filenum As Integer
        On Error Resume Next
        Dim outline As String
        ' A delete record is just the part key on one line.
        outline = key
        If PDM1.debugmode = True Then
            MsgBox("Delete part: " & outline)
            Exit Sub
        End If
        Dim filename As String
        filename = getseqfile()
        filename = filename & ".PDL"
        filenum = FreeFile()
        FileOpen(filenum, PDM1.DBPath & "ImpExp\" & filename, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        PrintLine(filenum, key)
        FileClose(filenum)
    End Sub
    Public Sub ExportBomPartAdd(ByRef Bom As String, ByRef Part As String, ByRef Quantity As String, ByRef Refdes As String)
        Dim filenum As Integer
        On Error Resume Next
        ' A BOM name containing "+" is never exported, here or in ExportBomPartDel.
        If InStr(Bom, "+") > 0 Then
            Exit Sub
        End If
        Dim outline As String
        ' Quantity gets two decimals and no leading zero, e.g. "3" becomes "3.00" and "0.5"
        ' becomes ".50".
        outline = Bom & PDM1.TB & Part & PDM1.TB & VB6.Format(Quantity, "#####.00") & PDM1.TB & Refdes
        If PDM1.debugmode = True Then
            MsgBox("Add BOM item: " & outline)
            Exit Sub
        End If
        Dim filename As String
        filename = getseqfile()
        filename = filename & ".BAD"
        filenum = FreeFile()
        FileOpen(filenum, PDM1.DBPath & "ImpExp\" & filename, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        PrintLine(filenum, outline)
        FileClose(filenum)
    End Sub
    Public Sub ExportBomPartDel(ByRef Bom As String, ByRef Part As String)
        Dim filenum As Integer
        On Error Resume Next
        If InStr(Bom, "+") > 0 Then
            Exit Sub
        End If
        Dim outline As String
        outline = Bom & PDM1.TB & Part
        If PDM1.debugmode = True Then
            MsgBox("Delete BOM item: " & outline)
            Exit Sub
        End If
        Dim filename As String
        filename = getseqfile()
        filename = filename & ".BDL"
        filenum = FreeFile()
        FileOpen(filenum, PDM1.DBPath & "ImpExp\" & filename, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        PrintLine(filenum, outline)
        FileClose(filenum)
    End Sub
    ''' <summary>
    ''' Returns a base name only and creates no file; the caller adds the extension and writes it.
    ''' </summary>
    Public Function getseqfile() As String
        On Error Resume Next
        Dim nowts As String
        nowts = VB6.Format(Now, "yyyymmddhhnnss")
        Dim chks As Boolean
        Dim fd As String
        Do
            fd = PDM1.fdir(PDM1.DBPath & "ImpExp\" & nowts & ".*")
            If fd <> "" Then
                ' If any file with this stamp and any extension exists, the stamp is raised by
                ' one, e.g. ending 05 moves to 06, until a free one is found.
                nowts = Trim(Str(Val(nowts) + 1))
                chks = True
            Else
                chks = False
            End If
        Loop Until chks = False
        getseqfile = nowts
    End Function
    Public Sub ControlLink()
        On Error Resume Next
        Dim prompt As MsgBoxResult
        ' The menu caption holds the link state: "Disconnect" means the link is on.
        If frmConfig.mnuConnect.Text = "Disconnect" Then
            prompt = MsgBox("Turn OFF Import/Export Link?", MsgBoxStyle.YesNo)
            If prompt = MsgBoxResult.Yes Then
                frmConfig.mnuConnect.Text = "Connect"
                ' Turning the link off writes pdmlock.dat in the ImpExp folder; turning it on
                ' deletes that file.
                PDM1.WriteFileLine(PDM1.DBPath & "ImpExp\pdmlock.dat", "External Data Locked", False)
            End If
        Else
            prompt = MsgBox("Turn ON Import/Export Link?", MsgBoxStyle.YesNo)
            If prompt = MsgBoxResult.Yes Then
                frmConfig.mnuConnect.Text = "Disconnect"
                PDM1.DeleteFile(PDM1.DBPath & "ImpExp\pdmlock.dat", False)
            End If
        End If
    End Sub
    '''''''''''''''''''''''Export Bills
    Public Sub ExportEntireBOM(ByRef BomName As String, ByRef BomList As ListBox)
        ' Writes every usable line of BomList into SYNC.DAT as one tab-separated record each, then
        ' moves the file into ImpExp as a single .BAD file.
        On Error Resume Next
        Dim childQty As String
        Dim Refdes As String
        Dim childPN As String
        Dim j As System.Int32
        Dim FileNum As Int32
        Dim filename As String
        If PDM1.debugmode = True Then
            Exit Sub
        End If
        ' Waits while an earlier SYNC.DAT is still there; if TimerExportSync is found disabled
        ' during the wait, the leftover file is deleted and the wait ends.
        frmNull.TimerExportSync.Enabled = True
        Do While System.IO.File.Exists(PDM1.LocalDataPath & EXPSYNCFILE)
            Application.DoEvents()
            If frmNull.TimerExportSync.Enabled = False Then
                PDM1.DeleteFile((PDM1.LocalDataPath & EXPSYNCFILE), False)
                Exit Do
            End If
        Loop
        frmNull.TimerExportSync.Enabled = False
        FileNum = FreeFile()
        ' LockWrite keeps other writers out of the slot file while it is filled.
        FileOpen(FileNum, PDM1.LocalDataPath & EXPSYNCFILE, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
        For j = 0 To BomList.Items.Count - 1
            Refdes = PDM1.GetBOMLineRefs(BomList.Items(j).ToString)
            childQty = PDM1.GetBOMLineQty(BomList.Items(j).ToString)
            childPN = PDM1.GetBOMLinePN(BomList.Items(j).ToString)
            ' Lines with no part number or no quantity are left out.
            If Not (childPN = "" Or childQty = "") Then
                PrintLine(FileNum, BomName & PDM1.TB & childPN & PDM1.TB & VB6.Format(childQty, "#####.00") & PDM1.TB & Refdes)
            End If
        Next j
        filename = getseqfile()
        filename = filename & ".BAD"
        FileClose(FileNum)
        ' The file is closed before copying, so the copy holds all written lines.
        FileCopy(PDM1.LocalDataPath & EXPSYNCFILE, PDM1.DBPath & "ImpExp\" & filename)
        Application.DoEvents()
        PDM1.DeleteFile((PDM1.LocalDataPath & EXPSYNCFILE), False)

    End Sub
    ''' <summary>
    ''' Lists every top-level *.BOM file whose base name passes PDM1.IsPN, then exports each list in
    ''' turn through ExportEntireBOM.
    ''' </summary>
    Public Sub ExportAllBoms()
        On Error Resume Next
        Dim BomStuff As String
        Dim j As Integer
        Dim k As String
        Dim parsename As String
        If PDM1.debugmode = True Then
            Exit Sub
        End If
        ' Both lists are cleared first, so the BOM names found come only from this scan.
        frmMakeEdit.lstExport.Items.Clear()
        frmMakeEdit.lstBOMs.Items.Clear()
        For Each foundfile As String In My.Computer.FileSystem.GetFiles( _
            PDM1.DBPath & "boms\", FileIO.SearchOption.SearchTopLevelOnly, _
            "*.BOM")
            foundfile = UCase(foundfile)
            k = PDM1.getfilefrompath(foundfile)
            BomStuff = UCase(PDM1.GetFileWithoutExtension(k))
            If PDM1.IsPN(BomStuff) = True Then
                frmMakeEdit.lstBOMs.Items.Add(BomStuff)
            End If
            Application.DoEvents()
        Next
        For j = 0 To frmMakeEdit.lstBOMs.Items.Count - 1
            parsename = frmMakeEdit.lstBOMs.Items.Item(j).ToString
            k = PDM1.DBPath & "boms\" & parsename & ".BOM"
            ' The file is loaded into lstExport, which ExportEntireBOM then reads as the BOM's
            ' lines.
            PDM1.LoadfiletoList(k, frmMakeEdit.lstExport)
            ExportEntireBOM(parsename, frmMakeEdit.lstExport)
        Next
    End Sub
End Module
