' Builds engineering-change notices and routes them to recipients, and records which category list
' files refer to a renamed item. ECOnotify forms one tab-separated notice line, fills
' EmailBodyText from the prepared report, then chooses targets by notice number and by the state
' of the approver controls and check boxes. AddToCategory walks every .TXT file under the
' Categories folder, adding the new key to plain lists that hold the old key and naming matching
' files in lstUpdtCat. Both methods run under On Error Resume Next, so a failing step is skipped
' and the rest still runs.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security.Permissions
Imports System.Math
Imports System.Net.Mail
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' noticenum picks the status tag: 1 NEW/EDIT, 2 WORK DONE, 3 COMPLETE, 4 SIGNED OFF; any other
    ''' number leaves line empty.
    ''' </summary>
    Public Sub ECOnotify(ByRef inkey As String, ByRef inrev As String, ByRef noticenum As Short)
        On Error Resume Next
        Dim pn As String
        Dim elerootpn As String
        Dim a As Integer
        Dim s As String
        Dim line As String
        Dim todept As String
        Dim fromid As String, frompos As Short
        Dim ECOdate As String
        Dim eleroot As String
        Dim tostring As String
        Dim notifyonly As String
        s = inkey
        pn = inkey
        ' Drops everything from the first "+" on, so "ABC+1" becomes "ABC" for the display key and
        ' description lookup.
        If InStr(s, "+") > 0 Then
            s = GetLeftOf(s, "+")
        End If
        eleroot = s
        ' Without includerev the root is shown with the revision appended, e.g. root "ABC" and
        ' inrev "B" give "ABC, rev B".
        If Not includerev Then
            eleroot = GetPNRoot(s) & ", rev " & inrev
        End If
        ' A trailing underscore is replaced by the latest revision part number of that root.
        If Strings.Right(eleroot, 1) = "_" Then
            elerootpn = GetPNRoot(eleroot)
            eleroot = GetLatestRevPN(elerootpn)
        End If


        ' Name for the fifth field falls back in order: opener's full name, opener text, current
        ' user's full name, user name.
        todept = GetUserFullName((lblOpenBy.Text))
        If todept = "" Then
            todept = lblOpenBy.Text
        End If
        If todept = "" Then todept = UserFullName
        If todept = "" Then todept = UserName
        ' Fields are company ECO name, key, description, today's date and name, each followed by a
        ' tab, so the status tag lands in field six.
        line = (CmpnyECOname & TB & eleroot & TB & ReturnDescription(s) & TB & Today & TB & todept & TB)

        If noticenum = 1 Then
            line = line & "(NEW/EDIT)"
        ElseIf noticenum = 2 Then
            line = line & "(WORK DONE)"
        ElseIf noticenum = 3 Then
            line = line & "(COMPLETE)"
        ElseIf noticenum = 4 Then
            line = line & "(SIGNED OFF)"
        Else
            line = ""
        End If

        ' EmailBodyText is set here, before any notification is sent below.
        Call prepareECOreport()
        EmailBodyText = MakeStringFromList(lstPrint)

        If noticenum = 1 Then
            ' Copies the first five fields and swaps the status for "(NOTIFY ONLY)".
            notifyonly = GetLineArg(line, 1) & TB & GetLineArg(line, 2) & TB & GetLineArg(line, 3) & TB & GetLineArg(line, 4) & TB & GetLineArg(line, 5) & TB & "(NOTIFY ONLY)"
            ' Approvers whose option is visible but disabled get only this advance copy.
            If optAprvl1.Visible And Not optAprvl1.Enabled Then
                SendOutNotification("ECO1NOTFILE", notifyonly) 'Notification of Changes Pending;  for approver
            End If
            If optAprvl2.Visible And Not optAprvl2.Enabled Then
                SendOutNotification("ECO2NOTFILE", notifyonly) 'Notification of Changes Pending;  for approver
            End If
            If optAprvl3.Visible And Not optAprvl3.Enabled Then
                SendOutNotification("ECO3NOTFILE", notifyonly) 'Notification of Changes Pending;  for approver
            End If
            If optAprvl4.Visible And Not optAprvl4.Enabled Then
                SendOutNotification("ECO4NOTFILE", notifyonly) 'Notification of Changes Pending;  for approver
            End If
            If optAprvl5.Visible And Not optAprvl5.Enabled Then
                SendOutNotification("ENGMGR", notifyonly) 'Notification of Changes Pending;  for Designer and Engineering and Detailers
            End If
        End If

        If noticenum = 3 Then
            ' Each loaded line's third field is read as a number and bit 64 tested; 96 (64+32)
            ' passes, 32 fails; the first field is the target.
            Call LoadPassfile(DBPath & "CONFIG\PCHECK2.PSW", lstFile)

            For a = 0 To lstFile.Items.Count - 1
                s = lstFile.Items(a).ToString
                frompos = 3
                If Val(GetLineArg(s, frompos)) And 64 Then
                    todept = GetLineArg(s, 1)
                    SendOutNotification(todept, line)
                End If
            Next
            fromid = lblOpenBy.Text
            todept = ""
            ' Opener text like "X/Y" is split so both "X" and "Y" are notified; without a slash
            ' the whole text is one target.
            If InStr(lblOpenBy.Text, "/") > 0 Then
                fromid = GetLeftOf(lblOpenBy.Text, "/")
                todept = GetRightOf(lblOpenBy.Text, "/")
            End If
            SendOutNotification(fromid, line)
            If todept <> "" Then
                SendOutNotification(todept, line)
            End If

            ' Check boxes map to targets out of order: box 1 to ECO3, box 2 to ECO4, box 3 to
            ' ECO2, box 4 to ENGMGR, box 5 to ECO1.
            If Check3D1.Visible And Check3D1.Checked Then SendOutNotification("ECO3NOTFILE", line)
            If Check3D2.Visible And Check3D2.Checked Then SendOutNotification("ECO4NOTFILE", line)
            If Check3D3.Visible And Check3D3.Checked Then SendOutNotification("ECO2NOTFILE", line)
            If Check3D4.Visible And Check3D4.Checked Then SendOutNotification("ENGMGR", line)
            If Check3D5.Visible And Check3D5.Checked Then SendOutNotification("ECO1NOTFILE", line) 'circulation department supervisor

        Else
            ' Red fore color marks an unsigned approver; ToOle converts it so it can be compared
            ' with vbRed. This branch also runs for notice 1.
            If optAprvl1.Visible And optAprvl1.Enabled And ColorTranslator.ToOle(optAprvl1.ForeColor) = vbRed Then 'not signed off
                SendOutNotification("ECO1NOTFILE", line)
                ' With ECOSeqSign = 1 sign-off is sequential, so only the first unsigned approver
                ' in order 1 to 5 is notified.
                If ECOSeqSign = 1 Then Exit Sub
            End If
            If optAprvl2.Visible And optAprvl2.Enabled And ColorTranslator.ToOle(optAprvl2.ForeColor) = vbRed Then 'not signed off
                SendOutNotification("ECO2NOTFILE", line)
                If ECOSeqSign = 1 Then Exit Sub
            End If
            If optAprvl3.Visible And optAprvl3.Enabled And ColorTranslator.ToOle(optAprvl3.ForeColor) = vbRed Then 'not signed off
                SendOutNotification("ECO3NOTFILE", line)
                If ECOSeqSign = 1 Then Exit Sub
            End If
            If optAprvl4.Visible And optAprvl4.Enabled And ColorTranslator.ToOle(optAprvl4.ForeColor) = vbRed Then 'not signed off
                SendOutNotification("ECO4NOTFILE", line)
                If ECOSeqSign = 1 Then Exit Sub
            End If
            If optAprvl5.Visible And optAprvl5.Enabled And ColorTranslator.ToOle(optAprvl5.ForeColor) = vbRed Then 'not signed off
                SendOutNotification("ENGMGR", line)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Uses frmNull.lstFileSorted as a scratch list that each file reload refills.
    ''' </summary>
    Public Sub AddToCategory(ByRef oldkey As String, ByRef newkey As String)
        'adds the name of an changed search item in all list files that contain it so that the user 
        'has a visual of where the item is used in the company's standard directory paths
        On Error Resume Next
        Dim f As Boolean, s As String, filepath As String
        Dim c As Integer
        Dim key As String, p As String
        'quick access file update
        For Each p In My.Computer.FileSystem.GetFiles( _
                         DBPath & "CONFIG\Categories\", _
                        Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, "*.TXT")
            ' Loads the current file into the shared sorted list before checking its first line.
            Call LoadfiletoList(p, frmNull.lstFileSorted)
            If frmNull.lstFileSorted.Items.Count > 0 Then
                s = frmNull.lstFileSorted.Items.Item(0).ToString
                ' A first field of "PREFIX:" marks a prefix file; anything else is a plain key
                ' list.
                If GetLineArg(s, 1) <> "PREFIX:" Then
                    f = False
                    For c = 0 To frmNull.lstFileSorted.Items.Count - 1
                        s = frmNull.lstFileSorted.Items.Item(c).ToString
                        key = GetLineArg(s, 1)
                        ' Keys are compared in doc form; if the new key is already listed, the
                        ' file is left unchanged.
                        If key = ConverToDocPN(newkey) Then
                            f = True
                            Exit For
                        End If
                    Next c
                    If f = False Then
                        For c = 0 To frmNull.lstFileSorted.Items.Count - 1
                            s = frmNull.lstFileSorted.Items.Item(c).ToString
                            key = GetLineArg(s, 1)
                            ' On the first stored key whose PN form equals oldkey, the new key is
                            ' appended, the file rewritten and its name recorded.
                            If ConverDocToPN(key) = oldkey Then
                                frmNull.lstFileSorted.Items.Add(ConverToDocPN(newkey))
                                Call WriteFileList(p, frmNull.lstFileSorted, False)
                                lstUpdtCat.Items.Add(GetFileWithoutExtension(getfilefrompath(p)))
                                Exit For
                            End If
                        Next
                    End If
                Else 'prefix file
                    s = frmNull.lstFileSorted.Items.Item(0).ToString
                    ' The prefix comes from the second field of the first line; the expanded list
                    ' is only searched, and the file is never rewritten.
                    key = GetLineArg(s, 2)
                    Call LoadPrefixtoList(key, frmNull.lstFileSorted, True)
                    For c = 0 To frmNull.lstFileSorted.Items.Count - 1
                        s = frmNull.lstFileSorted.Items.Item(c).ToString
                        key = GetLineArg(s, 1)
                        ' Raw keys are compared here without conversion, matching either the old
                        ' or the new key.
                        If key = oldkey Or key = newkey Then
                            lstUpdtCat.Items.Add(GetFileWithoutExtension(getfilefrompath(p)))
                            Exit For
                        End If
                    Next c
                End If
            End If
        Next
    End Sub

End Class
