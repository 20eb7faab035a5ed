Imports System.IO
''' <summary>
''' Folder picker. The choice goes back in DirBrowsePath: the folder with a trailing "\" on OK
''' (callers append names directly), "" on Cancel. A typed folder need not exist yet; callers
''' offer to create it.
''' </summary>
Friend Class frmDirBrowse
	Inherits System.Windows.Forms.Form
	' A closed modal form is only hidden, so each showing starts again from the last choice.
	Private Sub frmDirBrowse_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		If Not Visible Then Exit Sub
		If Directory.Exists(DirBrowsePath) Then ShowDir(DirBrowsePath) Else ShowDir(CurDir())
		DirBrowsePath = ""
	End Sub
	''' <summary>
	''' Puts the folder, made absolute and without a trailing separator, into txtPath and lists
	''' ".." and its sub-folders.
	''' </summary>
	Private Sub ShowDir(ByVal indir As String)
		On Error Resume Next
		indir = Path.GetFullPath(indir.Replace("\"c, Path.DirectorySeparatorChar))
		If Len(indir) > Len(Path.GetPathRoot(indir)) Then indir = indir.TrimEnd(Path.DirectorySeparatorChar)
		txtPath.Text = indir
		lstDirs.Items.Clear()
		lstDirs.Items.Add("..")
		For Each d As String In Directory.GetDirectories(indir).OrderBy(Function(s) s)
			lstDirs.Items.Add(Path.GetFileName(d))
		Next
	End Sub
	Private Sub lstDirs_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDirs.DoubleClick
		On Error Resume Next
		If lstDirs.SelectedIndex < 0 Then Exit Sub
		ShowDir(Path.Combine(txtPath.Text, lstDirs.SelectedItem.ToString))
	End Sub
	Private Sub cmdNewFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewFolder.Click
		On Error Resume Next
		Dim newname As String = Trim(InputBox("New folder name:", "New folder"))
		If newname = "" Then Exit Sub
		Directory.CreateDirectory(Path.Combine(txtPath.Text, newname))
		ShowDir(Path.Combine(txtPath.Text, newname))
	End Sub
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		DirBrowsePath = Trim(txtPath.Text)
		If DirBrowsePath <> "" And Strings.Right(DirBrowsePath, 1) <> "\" Then DirBrowsePath = DirBrowsePath & "\"
		Me.Close()
	End Sub
End Class
