' A dialog that edits one of two lists for the part number in frmAssPN, chosen by
' AssWindowFunction: "Assign" edits assignees picked from users whose flag has bit 2 set, and
' "Compliance" edits compliances picked from COMPL.CFG under DBPath. Load fills lstAss and the
' picker list, Command1 adds the picked item, Command2 removes the selected one, and closing the
' form saves lstAss to a .DAT file or deletes that file when the list is empty. Command3 closes
' the form and, in compliance mode, sets NeedToExportPNData when ROHS was added or removed.
Option Strict Off
Option Explicit On
Friend Class frmAss
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Records whether ROHS was in the compliance list when the form loaded, so Command3 can tell
    ''' whether it changed.
    ''' </summary>
    Dim RohsStatus As Boolean
	Private Sub frmAss_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Errors are skipped, so with no editors, setting SelectedIndex to 0 on the empty list
        ' fails quietly and loading goes on.
        On Error Resume Next
        If frmAssPN = "" Then Me.Close() : Exit Sub
        ' Only X and Y are applied, so the zero width and height are ignored; a 400 wide form on a
        ' 1920 wide screen gets X = 760.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
        Dim TestString As String
        Dim EdFlag As Integer
        Dim ThisName As String
        Dim UseAss As String = frmAssPN
        ' Only the caption uses the root plus " rev " form; files are still named from frmAssPN.
        If IncludeRev = False And IsRevdPN(frmAssPN) Then
            UseAss = GetPNRoot(frmAssPN) & " rev " & GetPNRev(frmAssPN)
        End If
        Command2.Enabled = False
        RohsStatus = False
        NeedToExportPNData = False
        If AssWindowFunction = "Assign" Then
            lstComp.Visible = False
            lstEditors.Visible = True
            Me.Text = UseAss & " Assignees:"
            Label2.Text = "Assignees"
            Label1.Text = "Document Editing Users"
            LoadAssignments(frmAssPN)
            CopyList(frmNull.lstAss, lstAss)
            lstEditors.Items.Clear()
            Dim i As Integer
            For i = 0 To frmNull.lstPass.Items.Count - 1
                TestString = frmNull.lstPass.Items(i).ToString
                ThisName = GetLineArg(TestString, 1)
                ' The third argument is read as a number and bit 2 selects editors: a flag of 6
                ' gives 6 And 2 = 2 and is listed, while 5 gives 0 and is not.
                EdFlag = CInt(Val(GetLineArg(TestString, 3)))
                If (EdFlag And 2) = 2 Then
                    lstEditors.Items.Add(ThisName)
                End If
            Next
            lstEditors.SelectedIndex = 0
        ElseIf AssWindowFunction = "Compliance" Then
            lstComp.Visible = True
            lstEditors.Visible = False
            Me.Text = UseAss & " Compliances:"
            Label2.Text = "Current Compliances"
            Label1.Text = "Available Compliances"
            LoadCompliances(frmAssPN)
            CopyList(frmNull.lstCompliances, lstAss)
            ' A result above -1 counts as ROHS being present.
            If StringInList(lstAss, "ROHS", True, 0) > -1 Then
                RohsStatus = True
            End If
            LoadfiletoList((DBPath & "CONFIG\" & "COMPL.CFG"), lstComp)
            lstComp.SelectedIndex = 0
        End If
    End Sub
	''' <summary>
	''' Runs on every close, including through Command3, so the edited list is always written back
	''' or its file removed.
	''' </summary>
	Private Sub frmAss_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Dim FileName As String
        If frmAssPN = "" Then Exit Sub
        If AssWindowFunction = "Assign" Then
            If lstAss.Items.Count > 0 Then
                FileName = DBPath & "CONFIG\Assignments\" & ConverToDocPN(frmAssPN) & ".DAT"
                WriteFileList(FileName, lstAss, False)
            Else
                FileName = DBPath & "CONFIG\Assignments\" & ConverToDocPN(frmAssPN) & ".DAT"
                DeleteFile(FileName, False)
            End If
        ElseIf AssWindowFunction = "Compliance" Then
            If lstAss.Items.Count > 0 Then
                FileName = DBPath & "parts\Compliances\" & ConverToDocPN(frmAssPN) & ".DAT"
                WriteFileList(FileName, lstAss, False)
            Else
                FileName = DBPath & "parts\Compliances\" & ConverToDocPN(frmAssPN) & ".DAT"
                DeleteFile(FileName, False)
            End If
        End If
    End Sub
	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim i As Integer
        If AssWindowFunction = "Assign" Then
            For i = 0 To lstAss.Items.Count - 1
                ' Leaves without adding when the picked name is already assigned, so lstAss holds
                ' no duplicates.
                If lstAss.Items(i).ToString = lstEditors.Items(lstEditors.SelectedIndex).ToString Then Exit Sub
            Next
            lstAss.Items.Add(lstEditors.Items(lstEditors.SelectedIndex))
            lstAss.Refresh()
        Else
            For i = 0 To lstAss.Items.Count - 1
                If lstAss.Items(i).ToString = lstComp.Items(lstComp.SelectedIndex).ToString Then Exit Sub
            Next
            lstAss.Items.Add(lstComp.Items(lstComp.SelectedIndex))
            lstAss.Refresh()
        End If
    End Sub
	Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        ' With nothing selected the index is -1 and the removal fails quietly, but the checks
        ' below still run.
        lstAss.Items.RemoveAt(lstAss.SelectedIndex)
		lstAss.Refresh()
        ' An emptied list deletes its file at once, before the form closes.
        If lstAss.Items.Count = 0 Then
            If AssWindowFunction = "Assign" Then
                If System.IO.File.Exists(DBPath & "CONFIG\Assignments\" & ConverToDocPN(frmAssPN) & ".DAT") = True Then
                    System.IO.File.Delete(DBPath & "CONFIG\Assignments\" & ConverToDocPN(frmAssPN) & ".DAT")
                End If
            ElseIf AssWindowFunction = "Compliance" Then
                If System.IO.File.Exists(DBPath & "parts\Compliances\" & ConverToDocPN(frmAssPN) & ".DAT") = True Then
                    System.IO.File.Delete(DBPath & "parts\Compliances\" & ConverToDocPN(frmAssPN) & ".DAT")
                End If
            End If
        End If
        ' Stays disabled until a new selection in lstAss enables it again.
        Command2.Enabled = False
    End Sub
	Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim NewStatus As Boolean
        If AssWindowFunction = "Compliance" Then
            NewStatus = False
            If StringInList(lstAss, "ROHS", True, 0) > -1 Then
                NewStatus = True
            End If
            ' Only a change in ROHS presence sets the flag; a part loaded without ROHS that gains
            ' it sets NeedToExportPNData to True.
            If RohsStatus <> NewStatus Then NeedToExportPNData = True
        End If
        Me.Close()
    End Sub
	Private Sub Command3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.CheckedChanged
		
	End Sub

    Private Sub lstAss_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAss.SelectedIndexChanged
        On Error Resume Next
        Command2.Enabled = True
    End Sub
	
	Private Sub Command2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.CheckedChanged
		
	End Sub
End Class
