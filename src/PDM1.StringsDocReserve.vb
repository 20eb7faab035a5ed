' Shared helpers for a partial module, covering several areas: string utilities (replacement,
' quote removal, padding, counting, match scoring), status color and membership lookups in the
' parallel statlist/statcolor arrays, and conversion between comma-separated part-number lines and
' list boxes. It also sets read-only flags on files and directory trees while updating
' frmProgress, and keeps a document reservation register in CONFIG\docinuse.dat under DBPath. The
' reservation routines reload that file into the hidden frmNull.lstInUse list, edit the list and
' write it back, so that list box is shared scratch state. Most routines use On Error Resume Next,
' so a failure leaves the default or partly built result.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Diagnostics.Debug
Imports System.IO
Imports System.Math
Imports System.DirectoryServices
Imports System.Management
Partial Module PDM1

	'option flags
	'user and computer info

	'Structures

	'Global

	Public Sub PrintRefs(ByRef inrefs As String, ByRef inlist As System.Windows.Forms.ListBox, ByRef instyle As String)

		On Error Resume Next

		' A blank or whitespace-only reference string adds no lines at all.
		If VB.Trim(inrefs) = "" Then
			Exit Sub
		End If

		Dim tStr As String

		' The "Refs: " prefix counts toward the wrapping width, so a 50-character inrefs becomes
		' 56 characters and is emitted as a 44-character line followed by a 12-character line,
		' each indented by seven tabs.
		tStr = "Refs: " & inrefs

		Do While tStr <> ""

			' Length above 43 means at least 44 characters remain, so a full 44-character slice is
			' always available here.
			If Len(tStr) > 43 Then

				' "<sf>" rows are wrapped in red strike-through markup and "< f>" rows in green;
				' any other style is added as plain text.
				If instyle = "<sf>" Then
					inlist.Items.Add(TB & TB & TB & TB & TB & TB & TB & RedStrikeThroughHTM(VB.Left(tStr, 44)))
				ElseIf instyle = "< f>" Then
					inlist.Items.Add(TB & TB & TB & TB & TB & TB & TB & GreenHTM(VB.Left(tStr, 44)))
				Else
					inlist.Items.Add(TB & TB & TB & TB & TB & TB & TB & VB.Left(tStr, 44))
				End If

				tStr = VB.Right(tStr, Len(tStr) - 44)

			Else

				If instyle = "<sf>" Then
					inlist.Items.Add(TB & TB & TB & TB & TB & TB & TB & RedStrikeThroughHTM(tStr))
				ElseIf instyle = "< f>" Then
					inlist.Items.Add(TB & TB & TB & TB & TB & TB & TB & GreenHTM(tStr))
				Else
					inlist.Items.Add(TB & TB & TB & TB & TB & TB & TB & tStr)
				End If

				tStr = ""
			End If

		Loop

	End Sub

	''' <summary>
	''' Replaces occurrences of searchstr with replstr, or only the first when firstonly is set. For
	''' example, ("a-b-c", "-", "+", False) finds "-" at 2 to give "a+b-c", then searches from 3 to
	''' find 4, giving "a+b+c", and then finds nothing from 5.
	''' </summary>
	Public Function InstrReplace(ByVal tstr As String, ByVal searchstr As String, ByVal replstr As String, ByVal firstonly As Boolean) As String

		On Error Resume Next

		Dim instrindex As Integer
		Dim sstrlen As Integer

		InstrReplace = tstr

		sstrlen = Len(searchstr)

		instrindex = InStr(InstrReplace, searchstr)

		' Each pass searches again from just after the text inserted by the previous pass.
		Do Until instrindex = 0

			' The count of characters after the match decides whether a tail is kept; a match at
			' the very end leaves nothing to append.
			If (Len(InstrReplace) - ((instrindex) + (sstrlen - 1))) > 0 Then
				InstrReplace = VB.Left(InstrReplace, instrindex - 1) & replstr & VB.Right(InstrReplace, Len(InstrReplace) - ((instrindex) + (sstrlen - 1)))
			Else
				InstrReplace = VB.Left(InstrReplace, instrindex - 1) & replstr
			End If

			If firstonly Then Exit Function

			' Searching resumes past the inserted replstr, so a replacement that itself contains
			' searchstr is not matched again.
			instrindex = InStr(instrindex + Len(replstr), InstrReplace, searchstr)

		Loop

	End Function

	''' <summary>
	''' Removes at most one QT from the start and one from the end, leaving inner quotes alone; a
	''' lone QT becomes an empty string.
	''' </summary>
	Public Function RemoveOutsideQuotes(ByVal tstr As String) As String

		On Error Resume Next

		Dim tout As String

		tout = tstr

		If VB.Left(tout, 1) = QT Then
			tout = VB.Right(tout, Len(tout) - 1)
		End If

		If VB.Right(tout, 1) = QT Then
			tout = VB.Left(tout, Len(tout) - 1)
		End If

		RemoveOutsideQuotes = tout

	End Function

	''' <summary>
	''' Unlike RemoveOutsideQuotes, this drops every QT character anywhere in the line.
	''' </summary>
	Public Function StripOutQuotes(ByVal inline As String) As String

		On Error Resume Next

		Dim tstr As String
		Dim tchar As String
		Dim i As Integer

		tstr = ""

		For i = 1 To Len(inline)

			tchar = Mid(inline, i, 1)

			If tchar <> QT Then
				tstr = tstr & tchar
			End If

		Next i

		StripOutQuotes = tstr

	End Function

	''' <summary>
	''' Overlapping matches are all counted because the window advances one character at a time, so
	''' ("aaa", "aa") returns 2.
	''' </summary>
	Public Function NumStrInstances(ByVal Inputstr As String, ByVal cmpstr As String) As Integer

		On Error Resume Next

		Dim i As Integer
		Dim j As Integer
		Dim cmplen As Integer

		j = 0
		cmplen = Len(cmpstr)

		' An input shorter than cmpstr cannot contain it, so zero is returned before the loop.
		If Len(Inputstr) < cmplen Then
			NumStrInstances = j
			Exit Function
		End If

		For i = 1 To Len(Inputstr) - (cmplen - 1)
			If cmpstr = Mid(Inputstr, i, cmplen) Then j = j + 1
		Next i

		NumStrInstances = j

	End Function

	''' <summary>
	''' Single-character comparison; outchar may be longer or empty, so the result can grow or
	''' shrink.
	''' </summary>
	Public Function ReplaceChars(ByVal tstr As String, ByVal inchar As String, ByVal outchar As String) As String

		On Error Resume Next

		Dim tout As String
		Dim tcode As String
		Dim i As Integer

		tout = ""

		For i = 1 To Len(tstr)
			tcode = Mid(tstr, i, 1)
			If tcode = inchar Then
				tout = tout & outchar
			Else
				tout = tout & tcode
			End If
		Next i

		ReplaceChars = tout

	End Function

	''' <summary>
	''' Truncates first and then pads to exactly tlen; ("ab", 4, True) gives "  ab", and ("abcdef",
	''' 4, either) gives "abcd".
	''' </summary>
	Public Function MakeStringLength(ByVal tstr As String, ByVal tlen As Integer, ByVal prepad As Boolean) As String

		On Error Resume Next

		Dim tout As String

		tout = tstr

		If Len(tout) > tlen Then
			tout = VB.Left(tout, tlen)
		End If

		If prepad Then
			Do While Len(tout) < tlen
				tout = " " & tout
			Loop
		Else
			Do While Len(tout) < tlen
				tout = tout & " "
			Loop
		End If

		MakeStringLength = tout

	End Function

	''' <summary>
	''' Truncates only, with no padding, so shorter strings come back unchanged.
	''' </summary>
	Public Function MaxStringLength(ByVal tstr As String, ByVal tlen As Integer) As String

		On Error Resume Next

		Dim tstrout As String

		tstrout = tstr

		If Len(tstrout) > tlen Then
			tstrout = VB.Left(tstrout, tlen)
		End If

		MaxStringLength = tstrout

	End Function

	''' <summary>
	''' Returns an error message if cmpkey already appears among the part numbers of inlist,
	''' otherwise an empty string.
	''' </summary>
	Public Function CheckforCircularBOM(ByVal inlist As System.Windows.Forms.ListBox, ByVal cmpbom As String, ByVal cmpkey As String) As String

		On Error Resume Next

		Dim tstr As String
		Dim rev As String
		Dim tint As Integer
		Dim i As Integer

		CheckforCircularBOM = ""

		frmNull.lstCircBOM.Items.Clear()

		For i = 0 To inlist.Items.Count - 1
			tstr = inlist.Items.Item(i).ToString
			' With separate revisions, column 3 is appended to the column-2 part number with
			' revsepform so that entries compare in the same form as cmpkey.
			If ExportSepRev Then
				rev = GetLineArg(tstr, 3)
				tstr = GetLineArg(tstr, 2)
				If rev <> "" Then
					tstr = tstr & revsepform & rev
				End If
			Else
				tstr = GetLineArg(tstr, 2)
			End If

			' Only lines whose value passes IsPN are collected into frmNull.lstCircBOM; that list
			' is cleared first so earlier calls do not linger.
			If IsPN(tstr) Then
				frmNull.lstCircBOM.Items.Add(tstr)
			End If
		Next i

		If frmNull.lstCircBOM.Items.Count > 0 Then
			tint = CompleteStringInList(frmNull.lstCircBOM, cmpkey, True, 0)
			' Any index of 0 or more from CompleteStringInList counts as a match and produces the
			' message naming both part numbers.
			If tint > -1 Then
				CheckforCircularBOM = "EXPORT ERROR!  Circular BOM detected.  Remove '" & DisplayPN(cmpkey) & "' from '" & DisplayPN(cmpbom) & "' BOM."
			End If
		End If

	End Function

	Public Function GetStatColor(ByVal instat As String) As System.Drawing.Color

		On Error Resume Next

		'gets VB color code from status color array and converts it to .Net color
		Dim tcolor As System.Drawing.Color
		Dim i As Integer

		' White is the fallback for blank, unknown or uncolored statuses.
		tcolor = Drawing.Color.White

		If VB.Trim(instat) = "" Then
			GetStatColor = tcolor
			Exit Function
		End If

		' Any status containing "pending" takes the color of the first statlist entry that
		' contains "pending", whatever else the two strings hold.
		If InStr(instat, "pending") > 0 Then 'For future date stat
			For i = 0 To 19
				' An empty statlist entry marks the end of the used part of the array, so the scan
				' stops there without a match.
				If statlist(i) = "" Then 'reached end of list without match
					GetStatColor = tcolor
					Exit Function
				ElseIf InStr(statlist(i), "pending") > 0 Then 'instat must be generic pending
					If statcolor(i) <> "" Then
						' statcolor holds an OLE color number as text; Val turns it into a number
						' before ColorTranslator converts it.
						tcolor = ColorTranslator.FromOle(Val(statcolor(i)))
					End If
					GetStatColor = tcolor
					Exit Function
				End If
			Next i
		Else
			For i = 0 To 19
				If statlist(i) = "" Then 'reached end of list without match
					GetStatColor = tcolor
					Exit Function
				ElseIf instat = statlist(i) Then
					If statcolor(i) <> "" Then
						tcolor = ColorTranslator.FromOle(Val(statcolor(i)))
					End If
					GetStatColor = tcolor
					Exit Function
				End If
			Next i
		End If

		GetStatColor = tcolor

	End Function

	''' <summary>
	''' Exact-match lookup over statlist indices 0 through 20, stopping at the first empty entry;
	''' there is no "pending" grouping here.
	''' </summary>
	Public Function IsInStatlist(ByVal instat As String) As Boolean

		On Error Resume Next

		Dim i As Integer
		Dim tbool As Boolean

		tbool = False

		For i = 0 To 20
			If statlist(i) = "" Then 'reached end of list without match
				IsInStatlist = tbool
				Exit Function
			ElseIf statlist(i) = instat Then
				tbool = True
				IsInStatlist = tbool
				Exit Function
			End If
		Next i

		IsInStatlist = tbool

	End Function

	''' <summary>
	''' Fills outlist from a comma-separated line in which an item may be a single part number or a
	''' "start~end" range.
	''' </summary>
	Public Sub ParseLinetoList(ByVal complexline As String, ByVal outlist As System.Windows.Forms.ListBox)

		On Error Resume Next

		Dim workingline As String
		Dim titem As String
		Dim tstr As String
		Dim tstr2 As String
		Dim tpre As String
		Dim tcur As String
		Dim i As Integer
		Dim inrange As Boolean

		workingline = complexline

		outlist.Items.Clear()

		Do
			If InStr(workingline, ",") > 0 Then
				titem = VB.Trim(GetLeftOf(workingline, ","))
				workingline = VB.Trim(GetRightOf(workingline, ","))
			Else
				titem = VB.Trim(workingline)
				workingline = ""
			End If

			If InStr(titem, "~") > 0 Then 'check for range indicator
				inrange = False
				tstr = VB.Trim(GetLeftOf(titem, "~"))
				tstr2 = VB.Trim(GetRightOf(titem, "~"))
				tpre = GetPNPrfx(tstr)
				' Ranges are expanded only when both ends share a prefix and both are listed;
				' otherwise the whole range item is dropped.
				If tpre = GetPNPrfx(tstr2) Then 'only handle ranges with same prefix
					If IsListedPN(tstr) And IsListedPN(tstr2) Then
						LoadPrefixtoList(tpre, frmNull.lstFileSorted, True) 'frmNull.lstFileSorted is sorted list of filename with prefix tpre
						' Walks the sorted file list of that prefix, adding from the first row
						' equal to the start through the row equal to the end. If the end sorts
						' before the start, the loop exits before anything is added, and if the
						' start is never found nothing is added.
						For i = 0 To frmNull.lstFileSorted.Items.Count - 1
							tcur = GetLineArg(frmNull.lstFileSorted.Items.Item(i).ToString, 1)
							If tcur = tstr Then inrange = True 'confirmed start of range in list
							If inrange Then outlist.Items.Add(tcur)
							If tcur = tstr2 Then Exit For 'reached end of range
						Next i

					End If
				End If
			Else
				' Plain items are kept only if IsListedPN accepts them, so unknown part numbers
				' silently disappear.
				If IsListedPN(titem) Then
					outlist.Items.Add(titem)
				End If
			End If

		Loop Until workingline = ""

	End Sub

	''' <summary>
	''' Joins items with ", " and no trailing separator; the result can be read back by
	''' ParseLinetoList for single items.
	''' </summary>
	Public Function MakeLinefromList(ByVal inlist As System.Windows.Forms.ListBox) As String

		On Error Resume Next

		Dim tout As String
		Dim i As Integer

		tout = ""

		For i = 0 To inlist.Items.Count - 1
			If i = inlist.Items.Count - 1 Then
				tout = tout & inlist.Items.Item(i).ToString
			Else
				tout = tout & inlist.Items.Item(i).ToString & ", "
			End If
		Next i

		MakeLinefromList = tout

	End Function

	''' <summary>
	''' Checks character by character for 0-9, so signs, decimal points and spaces fail, while an
	''' empty string returns True because the loop never runs.
	''' </summary>
	Public Function NumbersOnly(ByVal tstr As String) As Boolean

		On Error Resume Next

		Dim tout As Boolean
		Dim sstr As String
		Dim i As Integer

		tout = False

		For i = 1 To Len(tstr)
			sstr = Mid(tstr, i, 1)
			If Not (sstr Like "[0-9]") Then
				NumbersOnly = tout
				Exit Function
			End If
		Next i

		tout = True

		NumbersOnly = tout

	End Function

	''' <summary>
	''' Recursively sets or clears ReadOnly on every file in Dir and its subdirectories. The
	''' progress bar restarts for each directory visited, and its maximum is that directory's file
	''' count.
	''' </summary>
	Public Sub SetDirAttribs(ByVal Dir As String, ByVal rdonly As Boolean)

		Dim dsub As DirectoryInfo
		Dim di As DirectoryInfo
		Dim Dirs() As DirectoryInfo
		Dim fi As FileInfo
		Dim Files() As FileInfo
		Dim ctr As Integer
		Dim tdir As String

		' No error trap covers the top-level directory listing, so a bad Dir raises to the caller;
		' nested directories fail inside the Try below and are only logged to the console.
		di = New DirectoryInfo(Dir)
		Files = di.GetFiles("*.*")
		Dirs = di.GetDirectories("*.*")

		ctr = 0

		frmProgress.Prog1.Value = 0
		frmProgress.Prog1.Maximum = Files.GetLength(0)

		' The trailing backslash is removed so that getfilefrompath returns the folder name for
		' the progress title.
		If VB.Right(Dir, 1) = "\" Then
			tdir = VB.Left(Dir, Len(Dir) - 1)
			frmProgress.Text = "Setting file attributes in " & getfilefrompath(tdir)
		Else
			frmProgress.Text = "Setting file attributes in " & getfilefrompath(Dir)
		End If

		For Each fi In Files
			Try
				If rdonly Then
					fi.Attributes = fi.Attributes Or FileAttributes.ReadOnly
				Else
					fi.Attributes = fi.Attributes And (Not FileAttributes.ReadOnly)
				End If
				ctr = ctr + 1
				frmProgress.Prog1.Value = ctr
			Catch e As Exception
				Console.WriteLine("Error changing attribute for {0}", fi.FullName)
				Console.WriteLine("Error: {0}", e.Message)
			End Try
		Next

		For Each dsub In Dirs
			Try
				Call SetDirAttribs(dsub.FullName, rdonly)
			Catch e As Exception
				Console.WriteLine("Error accessing {0}", dsub.FullName)
				Console.WriteLine("Error: {0}", e.Message)
			End Try
		Next

	End Sub

	''' <summary>
	''' Works on every file in the folder that shares infile's base name, so "C:\d\part.dwg" also
	''' affects "part.pdf" and "part.bak".
	''' </summary>
	Public Sub SetFileAttribs(ByVal infile As String, ByVal rdonly As Boolean)

		Dim Files() As FileInfo
		Dim fi As FileInfo
		Dim di As DirectoryInfo
		Dim ctr As Integer
		Dim tinpath As String
		Dim tstr As String

		'   set all files with common name regardless of extension

		tinpath = getpathfromfile(infile)
		If VB.Right(tinpath, 1) = "\" Then
			tinpath = VB.Left(tinpath, Len(tinpath) - 1)
		End If
		tstr = getfilefrompath(infile)
		tstr = GetFileWithoutExtension(tstr)
		di = New DirectoryInfo(tinpath)
		Files = di.GetFiles(tstr & ".*")

		ctr = 0

		frmProgress.Prog1.Value = 0
		frmProgress.Prog1.Maximum = Files.GetLength(0)
		frmProgress.Text = "Setting file attributes for " & tstr

		For Each fi In Files
			Try
				' The attribute is written only when it differs from the requested state.
				If rdonly Then
					If Not ((fi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then _
						fi.Attributes = fi.Attributes Or FileAttributes.ReadOnly
				Else
					If (fi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then _
						fi.Attributes = fi.Attributes And (Not FileAttributes.ReadOnly)
				End If
				ctr = ctr + 1
				frmProgress.Prog1.Value = ctr
			Catch e As Exception
				Console.WriteLine("Error changing attribute for {0}", fi.FullName)
				Console.WriteLine("Error: {0}", e.Message)
			End Try
		Next

	End Sub

	''' <summary>
	''' Returns every docinuse.dat line whose part number (column 1), index (column 4) and
	''' application id (column 5) match. The result is a zero-length array when none match, when the
	''' file is missing, or when doc field 17 marks a local copy.
	''' </summary>
	Public Function IsDocReserved(ByVal tpn As String, ByVal tIndex As Integer, ByVal tappid As Integer) As String()

		Dim tstr As String
		Dim tarray() As String
		Dim tctr As Integer

		ReDim tarray(0)

		On Error Resume Next

		' Shrinks the one-element array from ReDim to zero length, so callers can test Length = 0.
		Array.Resize(tarray, tarray.Length - 1) 'avoid adding an extra null element
		If Not System.IO.File.Exists(DBPath & "CONFIG\docinuse.dat") Then
			IsDocReserved = tarray
			Exit Function
		End If

		If doc(tIndex, tappid, 17) = "0" Then 'doc is a local copy
			IsDocReserved = tarray
			Exit Function
		End If

		LoadfiletoListTrim(DBPath & "CONFIG\docinuse.dat", frmNull.lstInUse)

		tctr = 0

		For tpoint As Integer = 0 To frmNull.lstInUse.Items.Count - 1
			tstr = frmNull.lstInUse.Items.Item(tpoint).ToString
			If _
				tpn = GetLineArg(tstr, 1) And tIndex = Val(GetLineArg(tstr, 4)) And _
				tappid = Val(GetLineArg(tstr, 5)) Then
				Array.Resize(tarray, tarray.Length + 1)
				tarray(tctr) = tstr
				tctr = tctr + 1
			End If
		Next tpoint

		IsDocReserved = tarray

	End Function

	''' <summary>
	''' Records a reservation line in the column layout part number, user, timestamp, index,
	''' application id, computer, process handle, mode, process name and window title.
	''' </summary>
	Public Sub ReserveDoc(ByVal tpn As String, ByVal tIndex As Integer, ByVal tappid As Integer, ByVal editmode As Boolean)

		On Error Resume Next

		Dim tstr As String
		Dim tmode As String
		Dim tstat As String
		Dim tstaind As String
		Dim tstapid As String
		Dim tuser As String
		Dim i As Integer

		If editmode Then
			tmode = "EDIT"
		Else
			tmode = "VIEW"
		End If

		LoadfiletoListTrim(DBPath & "CONFIG\docinuse.dat", frmNull.lstInUse)

		For i = 0 To frmNull.lstInUse.Items.Count - 1
			tstr = frmNull.lstInUse.Items.Item(i).ToString
			tuser = GetLineArg(tstr, 2)
			tstat = GetLineArg(tstr, 1)
			tstaind = GetLineArg(tstr, 4)
			tstapid = GetLineArg(tstr, 5)
			tstr = GetLineArg(tstr, 8)
			' An existing line for the same user, document and mode is refreshed in place with a
			' new timestamp and process details instead of being duplicated; the same user can
			' therefore hold separate EDIT and VIEW lines.
			If UserName = tuser And tpn = tstat And tIndex = Val(tstaind) And tappid = Val(tstapid) And tmode = tstr Then
				frmNull.lstInUse.Items.Item(i) = tpn & TB & UserName & TB & DateTime.Now() & TB & Trim(Str(tIndex)) & TB & _
				 Trim(Str(tappid)) & TB & computername & TB & CInt(curprochandle) & TB & tmode & TB & curprocname & TB & _
				curprocwintitle
				WriteFileList(DBPath & "CONFIG\docinuse.dat", frmNull.lstInUse, False)
				Exit Sub
			End If
		Next i

		' Reached only when no matching line exists, so a new reservation is appended and the file
		' is rewritten.
		frmNull.lstInUse.Items.Add(tpn & TB & UserName & TB & DateTime.Now() & TB & Trim(Str(tIndex)) & TB & _
		 Trim(Str(tappid)) & TB & computername & TB & CInt(curprochandle) & TB & tmode & TB & curprocname & TB & _
		curprocwintitle)
		WriteFileList(DBPath & "CONFIG\docinuse.dat", frmNull.lstInUse, False)

	End Sub

	Public Sub ReturnDoc(ByVal tpn As String, ByVal tIndex As Integer, ByVal tappid As Integer)

		On Error Resume Next

		Dim tstr As String
		Dim tmode As String
		Dim tstat As String
		Dim tstaind As String
		Dim tstapid As String
		Dim tuser As String
		Dim i As Integer

		LoadfiletoListTrim(DBPath & "CONFIG\docinuse.dat", frmNull.lstInUse)

		For i = 0 To frmNull.lstInUse.Items.Count - 1
			tstr = frmNull.lstInUse.Items.Item(i).ToString
			tuser = GetLineArg(tstr, 2)
			tstat = GetLineArg(tstr, 1)
			tstaind = GetLineArg(tstr, 4)
			tstapid = GetLineArg(tstr, 5)
			tmode = GetLineArg(tstr, 8)
			' Mode is not compared, so only the first matching line for this user and document is
			' removed, whether EDIT or VIEW, and any second line stays.
			If UserName = tuser And tpn = tstat And tIndex = Val(tstaind) And tappid = Val(tstapid) Then
				frmNull.lstInUse.Items.RemoveAt(i)
				WriteFileList(DBPath & "CONFIG\docinuse.dat", frmNull.lstInUse, False)
				Exit Sub
			End If
		Next i

	End Sub

	''' <summary>
	''' Takes a window handle as decimal text; "0" returns False at once without enumerating
	''' windows.
	''' </summary>
	Public Function WindowPresent(ByVal inwnd As String) As Boolean

		On Error Resume Next

		Dim all_windows As Collections.Generic.List(Of ADVAPI32.ManagedWindow)
		Dim one_window As ADVAPI32.ManagedWindow
		Dim Retval As Integer
		Dim tbool As Boolean

		tbool = False

		If inwnd = "0" Then
			WindowPresent = tbool
			Exit Function
		End If

		frmNull.lstWindows.Items.Clear()

		all_windows = ADVAPI32.GetWindows()

		For Each one_window In all_windows
			' Handles are stored as trimmed decimal strings so they compare as text with inwnd.
			frmNull.lstWindows.Items.Add(VB.Trim(CInt(one_window.Handle)))
		Next one_window

		Retval = StringInList(frmNull.lstWindows, inwnd, True, 0)

		If Retval > -1 Then
			tbool = True
		Else
		End If

		WindowPresent = tbool

	End Function

	''' <summary>
	''' Returns the length of the longest common substring. For "abcd" and "xbcy", length 1 matches
	''' with "b" and length 2 with "bc", but no length-3 piece of "abcd" occurs in "xbcy", so the
	''' result is 2.
	''' </summary>
	Public Function GetStringMatchScore(ByVal instr1 As String, ByVal instr2 As String) As Integer

		On Error Resume Next

		'determines the length of match between 2 strings

		Dim tshrtstr As String
		Dim tlongstr As String
		Dim tlen As Integer
		Dim i As Integer
		Dim q As Integer

		If instr1.Length > instr2.Length Then
			tshrtstr = instr2
			tlongstr = instr1
		Else
			tshrtstr = instr1
			tlongstr = instr2
		End If

		tlen = 0

		' Every length is tried even after one fails, and tlen only grows, so the last length that
		' matched is the largest.
		For i = 1 To tshrtstr.Length
			For q = i To tshrtstr.Length
				If InStr(tlongstr, Mid(tshrtstr, q - i + 1, i)) > 0 Then
					tlen = i
					Exit For
				End If
			Next q
		Next i

		GetStringMatchScore = tlen

	End Function

End Module
