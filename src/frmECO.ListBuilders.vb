' Builds the text records and helper lists that frmECO uses to save and close an engineering
' change, using ListBox controls as string buffers. MakeECOsaveList writes the current change as
' tagged lines in lstOpenECO and splices it into lstAllECO between the records before and after
' it. getecodetail and getfilteredecodetail read the description block back out of such a record.
' MakeCloseList fills ListClose with the revisions this change closes, and MakeAssignments records
' the opener against both part numbers. IndentDesc clears lstOpenECO to use it as scratch, so a
' record held there does not survive a call to it, and every routine runs under On Error Resume
' Next, so a failing step is skipped rather than reported.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

#Region "Routines and Functions"

    ''' <summary>
    ''' Adds the opener, and any second name written after a slash in lblOpenBy, to the assignment
    ''' list saved for each affected part number, skipping names already present.
    ''' </summary>
    Public Sub MakeAssignments()
        On Error Resume Next

        Dim WIP, AssignedTo As String

        WIP = lblOpenBy.Text
        AssignedTo = ""

        If InStr(WIP, "/", CompareMethod.Binary) Then ' strip out assigned designer or checker
            ' For "AB/CD" the slash is at position 3, so AssignedTo is Right(5 - 3) = "CD" and WIP
            ' is Left(2) = "AB"; without a slash the whole text is WIP and AssignedTo stays empty,
            ' so no second name is added.
            AssignedTo = Microsoft.VisualBasic.Right(WIP, Len(WIP) - InStr(WIP, "/", CompareMethod.Binary))
            WIP = Microsoft.VisualBasic.Left(WIP, InStr(WIP, "/", CompareMethod.Binary) - 1)
        End If

        ' Only change types 1, 2 and 8 update the new revision's file; the old part's file below
        ' is written for every type.
        If ECOType = 2 Or ECOType = 1 Or ECOType = 8 Then 'New rev assignments needed
            LoadAssignments(lblNewPart.Text)

            ' A StringInList result of -1 is taken as not present, so a name already on the list
            ' is not duplicated.
            If StringInList(frmNull.lstAss, WIP, True, 0) = -1 Then frmNull.lstAss.Items.Add(WIP)

            If Not AssignedTo = "" And StringInList(frmNull.lstAss, AssignedTo, True, 0) = -1 Then frmNull.lstAss.Items.Add(AssignedTo)

            ' The file name comes from ConverToDocPN of the part number, so new and old parts each
            ' keep their own .DAT file.
            WriteFileList((DBPath & "CONFIG\Assignments\" & ConverToDocPN(lblNewPart.Text) & ".DAT"), frmNull.lstAss, False)
        End If

        LoadAssignments(lblOldPart.Text)

        If StringInList(frmNull.lstAss, WIP, True, 0) = -1 Then frmNull.lstAss.Items.Add(WIP)

        If Not AssignedTo = "" And StringInList(frmNull.lstAss, AssignedTo, True, 0) = -1 Then frmNull.lstAss.Items.Add(AssignedTo)

        WriteFileList(DBPath & "CONFIG\Assignments\" & ConverToDocPN(lblOldPart.Text) & ".DAT", frmNull.lstAss, False)

    End Sub

    ''' <summary>
    ''' Splits inlist into chains: each zero-indent entry starts a new chain and the indented
    ''' entries after it are appended, every entry trimmed and followed by "&gt;". Entries no longer
    ''' than minpnlen are ignored, and a chain is added to outlist only if the same string is not
    ''' already there. For top-level "A", indented "B", top-level "C" the chains are "A&gt;B&gt;"
    ''' and "C&gt;".
    ''' </summary>
    Public Sub makeECOchainList(ByRef inlist As ListBox, ByRef outlist As ListBox)
        On Error Resume Next

        Dim ECOChain, temp As String
        Dim Index, ListItem As Integer

        ECOChain = ""

        For Index = 0 To inlist.Items.Count - 1
            temp = inlist.Items.Item(Index).ToString
            If Len(temp) > minpnlen Then
                If GetIndents(temp) = 0 Then
                    If Not ECOChain = "" Then
                        For ListItem = 0 To outlist.Items.Count - 1
                            If ECOChain = outlist.Items.Item(ListItem).ToString Then Exit For
                        Next
                        ' When the search finds no match the For counter ends equal to
                        ' Items.Count, which is what this tests.
                        If ListItem = outlist.Items.Count Then
                            outlist.Items.Add(ECOChain)
                        End If
                    End If
                    ECOChain = ""
                End If
                ' Indented entries before any top-level one form a chain of their own, flushed at
                ' the first zero-indent entry.
                ECOChain = ECOChain & Trim(temp) & ">"
            End If
        Next

        ' The last chain has no following top-level entry to flush it, so it is added here with
        ' the same duplicate check.
        If Not ECOChain = "" Then
            For ListItem = 0 To outlist.Items.Count - 1
                If ECOChain = outlist.Items.Item(ListItem).ToString Then Exit For
            Next
            If ListItem = outlist.Items.Count Then
                outlist.Items.Add(ECOChain)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ignores indentation and joins every entry longer than minpnlen into one "&gt;"-terminated
    ''' string; an empty or all-short list gives "".
    ''' </summary>
    Public Function getECOchain(ByRef inlist As ListBox) As String
        On Error Resume Next

        Dim ECOChain As String

        Dim Index As Integer

        ECOChain = ""

        For Index = 0 To inlist.Items.Count - 1
            If Len(inlist.Items.Item(Index)) > minpnlen Then
                ECOChain = ECOChain & Trim(inlist.Items.Item(Index).ToString) & ">"
            End If
        Next

        getECOchain = ECOChain

    End Function

    ''' <summary>
    ''' Returns every line after the first "-DSCRPN-" marker up to, not including, "-CLSDAT-", each
    ''' followed by CRLF, so the result keeps a trailing CRLF.
    ''' </summary>
    Public Function getecodetail(ByRef inlist As ListBox) As String
        On Error Resume Next

        Dim ECOdetail As String
        Dim Index As Integer

        inlist.Refresh()
        ECOdetail = ""

        ' Index starts at 0; without a "-DSCRPN-" line it ends at Items.Count, the next loop
        ' starts past the end, and the result is empty.
        For Index = Index To inlist.Items.Count - 1
            If Microsoft.VisualBasic.Left(inlist.Items.Item(Index).ToString, 8) = "-DSCRPN-" Then Exit For
        Next

        For Index = Index + 1 To inlist.Items.Count - 1
            If Microsoft.VisualBasic.Left(inlist.Items.Item(Index).ToString, 8) = "-CLSDAT-" Then Exit For
            ECOdetail = ECOdetail & inlist.Items.Item(Index).ToString & CRLF
        Next

        getecodetail = ECOdetail

    End Function

    ''' <summary>
    ''' Same scan as getecodetail, but drops text bracketed by lines that start with "-" plus the
    ''' root of filterkey. Each such marker flips includesub and is never copied, so with root R the
    ''' lines "x", "-R a", "y", "-R b", "z" keep only x and z.
    ''' </summary>
    Public Function getfilteredecodetail(ByRef filterkey As String, ByRef inlist As ListBox) As String
        On Error Resume Next

        Dim ECOdetail As String
        Dim Index As Integer
        Dim filterroot As String

        Dim includesub As Boolean
        Dim temp As String

        filterroot = "-" & GetPNRoot(filterkey)

        inlist.Refresh()

        ECOdetail = ""

        For Index = Index To inlist.Items.Count - 1
            If Microsoft.VisualBasic.Left(inlist.Items.Item(Index).ToString, 8) = "-DSCRPN-" Then Exit For
        Next
        includesub = True

        For Index = Index + 1 To inlist.Items.Count - 1
            If Microsoft.VisualBasic.Left(inlist.Items.Item(Index).ToString, 8) = "-CLSDAT-" Then
                ' Returning here keeps the trailing CRLF; only a description that runs to the end
                ' of the list without "-CLSDAT-" reaches the trimming below.
                getfilteredecodetail = ECOdetail
                Exit Function
            End If
            temp = Trim(inlist.Items.Item(Index).ToString)
            ' Markers are matched on the trimmed line, so an indented marker still counts, while
            ' kept lines are copied untrimmed.
            If Microsoft.VisualBasic.Left(temp, Len(filterroot)) = filterroot Then
                If includesub Then
                    includesub = False
                Else
                    includesub = True
                End If
            Else
                If includesub Then ECOdetail = ECOdetail & inlist.Items.Item(Index).ToString & CRLF
            End If
        Next

        ' Strings.Left throws on a negative length, so when nothing was collected the error is
        ' skipped and ECOdetail stays "".
        ECOdetail = Microsoft.VisualBasic.Left(ECOdetail, Len(ECOdetail) - 2)

        getfilteredecodetail = ECOdetail

    End Function

    ''' <summary>
    ''' Splits desctext at each CRLF into lstOpenECO, then rejoins the lines with indents spaces
    ''' before each and no final CRLF. A blank line is stored as one space, so it returns as indents
    ''' spaces plus one; "ab" CRLF "cd" with indents 2 gives "  ab" CRLF "  cd".
    ''' </summary>
    Public Function IndentDesc(ByRef desctext As String, ByRef indents As Short) As String
        On Error Resume Next

        Dim Index As Integer
        Dim temp, temp2 As String

        temp = ""

        lstOpenECO.Items.Clear()

        temp2 = desctext

        Do While Len(temp2) > 0

            If InStr(temp2, CRLF, CompareMethod.Binary) = 0 Then
                lstOpenECO.Items.Add(temp2)
                Exit Do
            ElseIf InStr(temp2, CRLF, CompareMethod.Binary) = 1 Then
                lstOpenECO.Items.Add(" ")
            Else
                lstOpenECO.Items.Add(Microsoft.VisualBasic.Left(temp2, InStr(temp2, CRLF, CompareMethod.Binary) - 1))
            End If

            ' Drops the line and its two-character CRLF: for "ab" CRLF "cd" the CRLF is at 3 in
            ' length 6, so Right keeps 6 - 4 = 2 characters, "cd". Text ending in CRLF yields no
            ' final empty line.
            temp2 = Microsoft.VisualBasic.Right(temp2, Len(temp2) - (InStr(temp2, CRLF, CompareMethod.Binary) + 1))

        Loop

        For Index = 0 To lstOpenECO.Items.Count - 1
            temp = temp & Space(indents) & lstOpenECO.Items.Item(Index).ToString & CRLF
        Next
        ' On empty input the negative length throws, the error is skipped, and "" is returned.
        temp = Microsoft.VisualBasic.Left(temp, Len(temp) - 2)

        IndentDesc = temp

    End Function

    ''' <summary>
    ''' Fills ListClose with what this change closes, always starting with the old part, "~",
    ''' revsepform and either "+update" (types 4 and 7) or the new revision from GetPNRev. Types 1,
    ''' 7 and 8 then add lstChgAfcts entries and drop every entry, the first included, not found
    ''' among frmNull.lstOpenECOs.
    ''' </summary>
    Public Sub MakeCloseList()
        On Error Resume Next


        'Create a local list of ECOs to close through application of prior ECO, beginning with this one.
        Dim index1, index2 As Integer
        Dim temp As String


        ListClose.Items.Clear()

        'This ECO pre-closes an old rev
        If ECOType = 4 Or ECOType = 7 Then
            ListClose.Items.Add(lblOldPart.Text & "~" & revsepform & "+update")
        Else
            ListClose.Items.Add(lblOldPart.Text & "~" & revsepform & GetPNRev(lblNewPart.Text))
        End If


        'This ECO will automatically modify ECOs that it will close through application
        If ECOType = 1 Then

            ' Type 1 takes every lstChgAfcts line from index 0, trimmed, skipping ones already in
            ' ListClose.
            For index1 = 0 To lstChgAfcts.Items.Count - 1
                temp = Trim(lstChgAfcts.Items.Item(index1).ToString)

                For index2 = 0 To ListClose.Items.Count - 1
                    If temp = ListClose.Items.Item(index2).ToString Then Exit For
                Next
                If index2 = ListClose.Items.Count Then
                    ListClose.Items.Add(temp)
                End If
            Next

            ' After each RemoveAt the scan stops and restarts from 0, since removal shifts later
            ' items down; the Do ends only after a full pass removes nothing, leaving index1 at
            ' Items.Count, and an emptied list ends it too.
            Do 'Remove from ListClose any ECOs that are not open
                For index1 = 0 To ListClose.Items.Count - 1
                    For index2 = 0 To frmNull.lstOpenECOs.Items.Count - 1
                        If ListClose.Items.Item(index1).ToString = Trim(GetLeftOf(frmNull.lstOpenECOs.Items.Item(index2).ToString, TB)) Then Exit For
                    Next
                    If index2 = frmNull.lstOpenECOs.Items.Count Then
                        ListClose.Items.RemoveAt(index1)
                        ListClose.Refresh()
                        Exit For
                    End If
                Next
            Loop Until index1 = ListClose.Items.Count

        ElseIf ECOType = 8 Then

            ' Type 8 starts at index 1, leaving out the first lstChgAfcts line, and adds without a
            ' duplicate check.
            For index1 = 1 To lstChgAfcts.Items.Count - 1

                ListClose.Items.Add(Trim(lstChgAfcts.Items.Item(index1).ToString))

            Next

            Do 'Remove from ListClose any ECOs that are not open
                For index1 = 0 To ListClose.Items.Count - 1
                    For index2 = 0 To frmNull.lstOpenECOs.Items.Count - 1
                        If ListClose.Items.Item(index1).ToString = Trim(GetLeftOf(frmNull.lstOpenECOs.Items.Item(index2).ToString, TB)) Then Exit For
                    Next
                    If index2 = frmNull.lstOpenECOs.Items.Count Then
                        ListClose.Items.RemoveAt(index1)
                        ListClose.Refresh()
                        Exit For
                    End If
                Next
            Loop Until index1 = ListClose.Items.Count

        ElseIf ECOType = 7 Then

            ' Type 7 also skips the first line and gives each entry the same "+update" suffix as
            ' the first entry, so a duplicate of it is not added again.
            For index1 = 1 To lstChgAfcts.Items.Count - 1

                temp = Trim(lstChgAfcts.Items.Item(index1).ToString) & "~" & revsepform & "+update"
                For index2 = 0 To ListClose.Items.Count - 1
                    If temp = ListClose.Items.Item(index2).ToString Then Exit For
                Next
                If index2 = ListClose.Items.Count Then
                    ListClose.Items.Add(temp)
                End If

            Next

            Do 'Remove from ListClose any ECOs that are not open
                For index1 = 0 To ListClose.Items.Count - 1
                    For index2 = 0 To frmNull.lstOpenECOs.Items.Count - 1
                        ' Here open changes are matched on GetLineArg(…, 1) instead of GetLeftOf
                        ' with TB.
                        If ListClose.Items.Item(index1).ToString = Trim(GetLineArg(frmNull.lstOpenECOs.Items.Item(index2).ToString, 1)) Then Exit For
                    Next
                    If index2 = frmNull.lstOpenECOs.Items.Count Then
                        ListClose.Items.RemoveAt(index1)
                        ListClose.Refresh()
                        Exit For
                    End If
                Next
            Loop Until index1 = ListClose.Items.Count


        End If

    End Sub

    ''' <summary>
    ''' Records in lstAllECO are separated by "*****" lines; PresentECO counts the separator
    ''' preceding the record to replace, and 0 means append at the end.
    ''' </summary>
    Public Sub MakeECOsaveList()

        Dim index1 As Integer
        Dim temp As String
        Dim chgafctloc As Boolean

        'Always assumes that new rev info exists

        On Error Resume Next

        lstOpenECO.Items.Clear()

        ' With no .ECO file yet for the old part's root, the record also opens with a separator.
        If Not File.Exists(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(lblOldPart.Text)) & ".ECO") Then
            lstOpenECO.Items.Add("*****")
        End If

        lstOpenECO.Items.Add("-BEGREV-" & lblOldPart.Text)
        lstOpenECO.Items.Add("-BEGDSC-" & lblOldDesc.Text)
        lstOpenECO.Items.Add("-BEGSTA-" & lblOldStatus.Text)
        lstOpenECO.Items.Add("-BEGSTB-" & lblOldStatBy.Text)
        lstOpenECO.Items.Add("-ENDSTA-" & cmbStat.Text)
        lstOpenECO.Items.Add("-OPNDAT-" & lblDate.Text)
        lstOpenECO.Items.Add("-WHOOPN-" & lblOpenBy.Text)
        lstOpenECO.Items.Add("-ORIGIN-" & lblOrigin.Text)
        lstOpenECO.Items.Add("-IMPDAT-" & lblImpDate.Text)
        lstOpenECO.Items.Add("-IMPREF-" & lblImpRef.Text)

        ' Each flag line is its tag plus one letter per checked box, in this fixed order, with no
        ' placeholder for unchecked boxes; Check3D11 and Check3D13 checked give "-PRICLS-CR".
        temp = "-PRICLS-"
        If Check3D11.CheckState = CheckState.Checked Then temp = temp & "C"
        If Check3D12.CheckState = CheckState.Checked Then temp = temp & "I"
        If Check3D13.CheckState = CheckState.Checked Then temp = temp & "R"
        If Check3D16.CheckState = CheckState.Checked Then temp = temp & "4"
        If Check3D17.CheckState = CheckState.Checked Then temp = temp & "5"
        If Check3D18.CheckState = CheckState.Checked Then temp = temp & "6"
        If Check3D19.CheckState = CheckState.Checked Then temp = temp & "7"
        lstOpenECO.Items.Add(temp)

        temp = "-ACRQBY-"
        If Check3D5.CheckState = CheckState.Checked Then temp = temp & "P"
        If Check3D3.CheckState = CheckState.Checked Then temp = temp & "M"
        If Check3D1.CheckState = CheckState.Checked Then temp = temp & "N"
        If Check3D2.CheckState = CheckState.Checked Then temp = temp & "F"
        If Check3D4.CheckState = CheckState.Checked Then temp = temp & "S"
        lstOpenECO.Items.Add(temp)

        temp = "-EFOFCG-"
        If Check3D6.CheckState = CheckState.Checked Then temp = temp & "D"
        If Check3D7.CheckState = CheckState.Checked Then temp = temp & "P"
        If Check3D8.CheckState = CheckState.Checked Then temp = temp & "F"
        If Check3D9.CheckState = CheckState.Checked Then temp = temp & "U"
        If Check3D10.CheckState = CheckState.Checked Then temp = temp & "C"
        If Check3D14.CheckState = CheckState.Checked Then temp = temp & "S"
        If Check3D15.CheckState = CheckState.Checked Then temp = temp & "A"
        lstOpenECO.Items.Add(temp)

        temp = "-ORDISP-"
        If Check1.CheckState = CheckState.Checked Then temp = temp & "S"
        If Check3.CheckState = CheckState.Checked Then temp = temp & "R"
        If Check4.CheckState = CheckState.Checked Then temp = temp & "M"
        If Check5.CheckState = CheckState.Checked Then temp = temp & "N"
        If Check6.CheckState = CheckState.Checked Then temp = temp & "U"
        lstOpenECO.Items.Add(temp & Tb & cmbDispStat.Text)

        lstOpenECO.Items.Add("-NEWREV-" & lblNewPart.Text)
        lstOpenECO.Items.Add("-NEWDSC-" & txtNewDesc.Text)
        lstOpenECO.Items.Add("-APLDTO-")
        chgafctloc = False
        ' Copying stops at the second line that is one of these keywords, so only the first
        ' keyword block, with any lines before it, is saved.
        For index1 = 0 To lstChgAfcts.Items.Count - 1
            If lstChgAfcts.Items.Item(index1).ToString = "1LEVEL" Or lstChgAfcts.Items.Item(index1).ToString = "2LEVEL" Or lstChgAfcts.Items.Item(index1).ToString = "OBSOLETE" Or lstChgAfcts.Items.Item(index1).ToString = "NOLEVEL" Or lstChgAfcts.Items.Item(index1).ToString = "ACTIVE" Or lstChgAfcts.Items.Item(index1).ToString = "INACTIVE" Or lstChgAfcts.Items.Item(index1).ToString = "PNSUBSTITUTION" Then
                If chgafctloc Then Exit For
                chgafctloc = True
            End If
            lstOpenECO.Items.Add(lstChgAfcts.Items.Item(index1))
        Next


        lstOpenECO.Items.Add("-DSCRPN-")
        ' The description lines sit between "-DSCRPN-" and "-CLSDAT-", the markers getecodetail
        ' reads by.
        StringtoList(Text1.Text, lstOpenECO)
        lstOpenECO.Items.Add("-CLSDAT-" & lblCloseDate.Text)
        lstOpenECO.Items.Add("-APPRVD-" & lblClose.Text)

        ' A closed change always gets a closing separator; an open one only when close date and
        ' approver are filled and ECOApproved is True.
        If ECOOpen = True And lblCloseDate.Text <> "" And lblClose.Text <> "" Then ' ECO is finished
            If ECOApproved Then
                lstOpenECO.Items.Add("*****")
            End If
        Else
            If ECOOpen = False Then
                lstOpenECO.Items.Add("*****")
            End If
        End If

        Dim ECOIndex As Integer
        ECOIndex = 0
        lstPrefix.Items.Clear()
        lstSuffix.Items.Clear()
        ' The prefix keeps lines up to and including the PresentECO-th "*****"; lines that are
        ' empty or a single space are dropped here and in the suffix.
        If PresentECO > 0 Then
            For index1 = 0 To lstAllECO.Items.Count - 1
                If lstAllECO.Items.Item(index1).ToString = "*****" Then ECOIndex = ECOIndex + 1
                If Len(lstAllECO.Items.Item(index1)) > 0 And Not lstAllECO.Items.Item(index1).ToString = " " Then
                    lstPrefix.Items.Add(lstAllECO.Items.Item(index1))
                End If
                If ECOIndex = PresentECO Then
                    Exit For
                End If
            Next

            ' When later records exist, the old copy of this record is skipped up to the next
            ' "*****", which is not kept either, and every line after it goes to the suffix.
            If PresentECO < ECOCount Then
                'Get total string for next ECO
                For index1 = index1 + 1 To lstAllECO.Items.Count - 1
                    If lstAllECO.Items.Item(index1).ToString = "*****" Then Exit For
                Next
                For index1 = index1 + 1 To lstAllECO.Items.Count - 1
                    If Len(lstAllECO.Items.Item(index1)) > 0 And Not lstAllECO.Items.Item(index1).ToString = " " Then
                        lstSuffix.Items.Add(lstAllECO.Items.Item(index1))
                    End If
                Next
            End If
        Else
            For index1 = 0 To lstAllECO.Items.Count - 1
                If Len(lstAllECO.Items.Item(index1)) > 0 And Not lstAllECO.Items.Item(index1).ToString = " " Then
                    lstPrefix.Items.Add(lstAllECO.Items.Item(index1))
                End If
            Next
        End If

        ' lstAllECO is rebuilt as prefix, new record, suffix in that order.
        lstAllECO.Items.Clear()

        For index1 = 0 To lstPrefix.Items.Count - 1
            lstAllECO.Items.Add(lstPrefix.Items.Item(index1))
        Next

        For index1 = 0 To lstOpenECO.Items.Count - 1
            lstAllECO.Items.Add(lstOpenECO.Items.Item(index1))
        Next

        For index1 = 0 To lstSuffix.Items.Count - 1
            lstAllECO.Items.Add(lstSuffix.Items.Item(index1))
        Next


    End Sub
#End Region

End Class
