Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Management
Imports System.IO
Partial Module PDM1
	
	Function GetNextAlphaRev(ByRef inrev As String) As String 'returns next revision from inrev
		
		On Error Resume Next
        ' Callers get beginningrev back whenever no branch below assigns a result, e.g. a
        ' three-letter inrev when revcharlen is 4.
        GetNextAlphaRev = beginningrev
		'if the length of the rev code (in no. of chars) is one
		If revcharlen = 1 Then
			GetNextAlphaRev = Trim(VB.Chr(Asc(inrev) + 1))
            'if the length of the rev code (in no. of chars) is two
		ElseIf revcharlen = 2 Then 
            Dim strR, strL As String
            strR = VB.Right(inrev, 1)
            strL = VB.Left(inrev, 1)
            ' Only the rightmost letter wraps and carries into the left one, e.g. "AZ" gives "BA".
            If strR = "Z" Then
                strL = Trim(VB.Chr(Asc(strL) + 1))
                strR = "A"
            Else
                strR = Trim(VB.Chr(Asc(strR) + 1))
            End If
            GetNextAlphaRev = strL & strR
            'if the length of the rev code (in no. of chars) is three
        ElseIf revcharlen = 3 Then
            Dim strR, strM, strL As String
            strR = VB.Right(inrev, 1)
            strM = VB.Mid(inrev, 2, 1)
            strL = VB.Left(inrev, 1)
            ' Two-place carry, e.g. "AZZ" gives "BAA" and "ABZ" gives "ACA".
            If strR = "Z" Then
                If strM = "Z" Then
                    strL = Trim(VB.Chr(Asc(strL) + 1))
                    strM = "A"
                    strR = "A"
                Else
                    strM = Trim(VB.Chr(Asc(strM) + 1))
                    strR = "A"
                End If
            Else
                strR = Trim(VB.Chr(Asc(strR) + 1))
            End If
            GetNextAlphaRev = strL & strM & strR
        ElseIf revcharlen = 4 Then
            If Len(inrev) = 1 Then
                If inrev = "Z" Then
                    GetNextAlphaRev = "AA"
                Else
                    GetNextAlphaRev = Trim(VB.Chr(Asc(inrev) + 1))
                End If
            ElseIf Len(inrev) = 2 Then
                Dim strR, strL As String
                strR = VB.Right(inrev, 1)
                strL = VB.Left(inrev, 1)
                If strR = "Z" Then
                    strL = Trim(VB.Chr(Asc(strL) + 1))
                    strR = "A"
                Else
                    strR = Trim(VB.Chr(Asc(strR) + 1))
                End If
                GetNextAlphaRev = strL & strR
            End If
        ElseIf revcharlen = 5 Then
            If Len(inrev) = 2 Then
                If inrev = "ZZ" Then
                    GetNextAlphaRev = "AAA"
                Else
                    Dim strR, strL As String
                    strR = VB.Right(inrev, 1)
                    strL = VB.Left(inrev, 1)
                    If strR = "Z" Then
                        strL = Trim(VB.Chr(Asc(strL) + 1))
                        strR = "A"
                    Else
                        strR = Trim(VB.Chr(Asc(strR) + 1))
                    End If
                    GetNextAlphaRev = strL & strR
                End If
            ElseIf Len(inrev) = 3 Then
                Dim strR, strM, strL As String
                strR = VB.Right(inrev, 1)
                strM = VB.Mid(inrev, 2, 1)
                strL = VB.Left(inrev, 1)
                If strR = "Z" Then
                    If strM = "Z" Then
                        strL = Trim(VB.Chr(Asc(strL) + 1))
                        strM = "A"
                        strR = "A"
                    Else
                        strM = Trim(VB.Chr(Asc(strM) + 1))
                        strR = "A"
                    End If
                Else
                    strR = Trim(VB.Chr(Asc(strR) + 1))
                End If
                GetNextAlphaRev = strL & strM & strR
            End If
        Else
            If Len(inrev) = 1 Then
                If inrev = "Z" Then
                    GetNextAlphaRev = "AA"
                Else
                    GetNextAlphaRev = Trim(VB.Chr(Asc(inrev) + 1))
                End If
            ElseIf Len(inrev) = 2 Then
                If inrev = "ZZ" Then
                    GetNextAlphaRev = "AAA"
                Else
                    Dim strR, strL As String
                    strR = VB.Right(inrev, 1)
                    strL = VB.Left(inrev, 1)
                    If strR = "Z" Then
                        strL = Trim(VB.Chr(Asc(strL) + 1))
                        strR = "A"
                    Else
                        strR = Trim(VB.Chr(Asc(strR) + 1))
                    End If
                    GetNextAlphaRev = strL & strR
                End If
            ElseIf Len(inrev) = 3 Then
                Dim strR, strM, strL As String
                strR = VB.Right(inrev, 1)
                strM = VB.Mid(inrev, 2, 1)
                strL = VB.Left(inrev, 1)
                If strR = "Z" Then
                    If strM = "Z" Then
                        strL = Trim(VB.Chr(Asc(strL) + 1))
                        strM = "A"
                        strR = "A"
                    Else
                        strM = Trim(VB.Chr(Asc(strM) + 1))
                        strR = "A"
                    End If
                Else
                    strR = Trim(VB.Chr(Asc(strR) + 1))
                End If
                GetNextAlphaRev = strL & strM & strR
            End If
        End If
		
	End Function
	
	Function GetNextNumericRev(ByRef inrev As String) As String 'returns next revision from inrev
		
        On Error Resume Next
        Dim nextrev As String
        ' Str puts a leading space before positive numbers, which Trim removes. Val of a
        ' non-numeric code is 0, so the next revision is 1.
        nextrev = Trim(Str(Val(inrev) + 1))
		'if the length of the rev code (in no. of chars) is two
		If revcharlen = 2 Then
			' Pads to two digits, e.g. "07" gives "08".
			GetNextNumericRev = VB6.Format(nextrev, "00")
			
			'if the length of the rev code (in no. of chars) is three
		ElseIf revcharlen = 3 Then 
			GetNextNumericRev = VB6.Format(nextrev, "000")
		ElseIf revcharlen = 4 Then 
			' revcharlen 4 allows one or two digits with no padding and stops at "99", so "99"
			' gives "99" again.
			If Val(nextrev) < 10 Then 
				GetNextNumericRev = VB6.Format(nextrev, "0")
			ElseIf Val(nextrev) < 100 Then 
				GetNextNumericRev = VB6.Format(nextrev, "00")
			Else
				GetNextNumericRev = "99"
			End If
		ElseIf revcharlen = 5 Then 
			' revcharlen 5 allows two or three digits and stops at "999", e.g. "9" gives "10".
			If Val(nextrev) < 100 Then 
				GetNextNumericRev = VB6.Format(nextrev, "00")
			ElseIf Val(nextrev) < 1000 Then 
				GetNextNumericRev = VB6.Format(nextrev, "000")
			Else
				GetNextNumericRev = "999"
			End If
		Else
			' Every other revcharlen, including 1, allows one to three digits and stops at "999".
			If Val(nextrev) < 10 Then 
				GetNextNumericRev = VB6.Format(nextrev, "0")
			ElseIf Val(nextrev) < 100 Then 
				GetNextNumericRev = VB6.Format(nextrev, "00")
            ElseIf Val(nextrev) < 1000 Then
                GetNextNumericRev = VB6.Format(nextrev, "000")
            Else
                GetNextNumericRev = "999"
            End If
        End If
	End Function
	
	Sub LoadDocArray() 'loads the doc types into the array
		
		On Error Resume Next
		
		Dim docl As String
		Dim i As Integer 'counter
		Dim j As Integer 'counter
		Dim sav As String
		' When DOCS.CFG is missing, the list is not reloaded here, and every value comes from
		' whatever frmNull.lstFile already holds.
		If File.Exists(DBPath & "CONFIG\DOCS.CFG") Then
			sav = DBPath & "CONFIG\DOCS.CFG"
			LoadfiletoList(sav, frmNull.lstFile)
		End If
		' Reset before the loop; it ends True only if some primary or secondary type has check
		' inout set to "1".
		CIOisused = False
		NumberOfDocuments = 0
		
		'load the global array "doc"
		For i = 0 To 20
			' Config keys are prefixed with the 1-based type number, so array index 0 reads keys
			' such as "1default label=".
			docl = Trim(Str(i + 1))
			'stores the default label
			doc(i, 0, 1) = LoadStrParam(docl & "default label=", frmNull.lstFile)
			'stores button type
			doc(i, 0, 0) = LoadStrParam(docl & "button type=", frmNull.lstFile)
			If doc(i, 0, 0) <> "" Then NumberOfDocuments = i + 1
			'stores the "always edit" status
			doc(i, 0, 13) = LoadStrParam(docl & "always edit=", frmNull.lstFile)
			'stores the "always view" status
			doc(i, 0, ADMINISTER) = LoadStrParam(docl & "always view=", frmNull.lstFile)
			'stores the "view by readonly" status
			doc(i, 0, 17) = LoadStrParam(docl & "view by readonly=", frmNull.lstFile)
			'stores the "pkg exclude" status
			doc(i, 0, 18) = LoadStrParam(docl & "doc pkg exclude=", frmNull.lstFile)
			'stores the label to be used by this doctype on the toolbar
			doc(i, 0, 2) = LoadStrParam(docl & "primary label=", frmNull.lstFile)
			'stores the path of files of this type
			doc(i, 0, 3) = LoadStrParam(docl & "primary path=", frmNull.lstFile)
			'stores the filetype
			doc(i, 0, 4) = LoadStrParam(docl & "primary filetype=", frmNull.lstFile)
			'stores up to three extensions associated with this filetype
			doc(i, 0, 5) = LoadStrParam(docl & "primary extension1=", frmNull.lstFile)
			doc(i, 0, 6) = LoadStrParam(docl & "primary extension2=", frmNull.lstFile)
			doc(i, 0, 7) = LoadStrParam(docl & "primary extension3=", frmNull.lstFile)
			'stores the program that creates this file type
			doc(i, 0, 8) = LoadStrParam(docl & "primary executable=", frmNull.lstFile)
			'stores the program that views/prints this file type
			doc(i, 0, 9) = LoadStrParam(docl & "primary nonedit viewer=", frmNull.lstFile)
			'create a name for the default view program
			doc(i, 0, 10) = "DEF" & doc(i, 0, 5)
			'stores the program that copies this file type
			doc(i, 0, 11) = LoadStrParam(docl & "primary copy executable=", frmNull.lstFile)
			'stores the "non-editor exclude" status
			doc(i, 0, 14) = LoadStrParam(docl & "pri non-editor exclude=", frmNull.lstFile)
			'stores the "view only app" status
			doc(i, 0, 15) = LoadStrParam(docl & "pri view only app=", frmNull.lstFile)
			'stores the "doc by ref" status
			doc(i, 0, 19) = LoadStrParam(docl & "pri doc by ref=", frmNull.lstFile)
			'stores the "check in/out" status
			doc(i, 0, 20) = LoadStrParam(docl & "primary check inout=", frmNull.lstFile)
			If doc(i, 0, 20) = "1" Then CIOisused = True
			' The secondary entry shares the primary label and button type. Fields 13, 16, 17 and
			' 18 are read only for the primary entry.
			doc(i, 1, 1) = doc(i, 0, 1)
			doc(i, 1, 0) = doc(i, 0, 0)
			'stores the label to be used by this doctype on the toolbar
			doc(i, 1, 2) = LoadStrParam(docl & "secondary label=", frmNull.lstFile)
			'stores the path of files of this type
			doc(i, 1, 3) = LoadStrParam(docl & "secondary path=", frmNull.lstFile)
			'stores the filetype
			doc(i, 1, 4) = LoadStrParam(docl & "secondary filetype=", frmNull.lstFile)
			'stores up to three extensions associated with this filetype
			doc(i, 1, 5) = LoadStrParam(docl & "secondary extension1=", frmNull.lstFile)
			doc(i, 1, 6) = LoadStrParam(docl & "secondary extension2=", frmNull.lstFile)
			doc(i, 1, 7) = LoadStrParam(docl & "secondary extension3=", frmNull.lstFile)
			'stores the program that creates this file type
			doc(i, 1, 8) = LoadStrParam(docl & "secondary executable=", frmNull.lstFile)
			'stores the program that views/prints this file type
			doc(i, 1, 9) = LoadStrParam(docl & "secondary nonedit viewer=", frmNull.lstFile)
			'create a name for the default view program
			doc(i, 1, 10) = "DEF" & doc(i, 1, 5)
			'stores the program that copies this file type
			doc(i, 1, 11) = LoadStrParam(docl & "secondary copy executable=", frmNull.lstFile)
			'stores the "non-editor exclude" status
			doc(i, 1, 14) = LoadStrParam(docl & "sec non-editor exclude=", frmNull.lstFile)
			'stores the "view only app" status
			doc(i, 1, 15) = LoadStrParam(docl & "sec view only app=", frmNull.lstFile)
			'stores the "doc by ref" status
			doc(i, 1, 19) = LoadStrParam(docl & "sec doc by ref=", frmNull.lstFile)
			'stores the "check in/out" status
			doc(i, 1, 20) = LoadStrParam(docl & "secondary check inout=", frmNull.lstFile)
			If doc(i, 1, 20) = "1" Then CIOisused = True
			
			'wipes all of the existing docs from the arraylist
			For j = 0 To 1
				' Each slot gets a new empty list, so earlier by-reference docs are dropped on
				' every reload.
				docbyref(i, j) = New Collections.ArrayList
				docbyref(i, j).Add(" ")
				docbyref(i, j).Clear()
			Next 
		Next 
		
	End Sub
	
	Sub initializeform(ByRef currentform As System.Windows.Forms.Form)
		
		On Error Resume Next
		'centers passed form on screen
		currentform.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - currentform.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - currentform.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
		TitleText = "PDMLynx - " & CmpnyNm
		If DBName <> "" Then TitleText = TitleText & " on " & DBName
		' Adds the prefix in front of the existing caption, so calling this twice on one form
		' repeats the prefix.
		currentform.Text = TitleText & " - " & currentform.Text
		
	End Sub
	
	Sub LoadKey(ByRef KeyString As String) 'clears the current key and description value, then loads line into them
		
        On Error Resume Next
        Dim Desc As String
        CurrentKey = ""
        CurrentDescription = ""
        Dim keyone As String 'the part number from the line
        keyone = getpnfromline(KeyString)
        ' An empty part number leaves both CurrentKey and CurrentDescription empty.
        If keyone = "" Then
            Exit Sub
        Else 'load current key
            CurrentKey = keyone
            ' Skips the part number plus one separator character. Up to two leading tabs are then
            ' removed, and the description ends at the next tab. For example, "123-45", tab,
            ' "BRACKET", tab, "X" gives "123-45" and "BRACKET".
            Desc = VB.Right(KeyString, Len(KeyString) - (Len(keyone) + 1))
            If VB.Left(Desc, 1) = TB Then Desc = VB.Right(Desc, Len(Desc) - 1)
            If VB.Left(Desc, 1) = TB Then Desc = VB.Right(Desc, Len(Desc) - 1)
            If Len(Desc) > 0 Then 'now look for second tab
                If InStr(Desc, TB) > 0 Then Desc = VB.Left(Desc, InStr(Desc, TB) - 1)
                CurrentDescription = Desc
            End If
        End If
	End Sub
	
	Sub Logevent(ByRef Action As String, ByRef logdoc As String, ByRef key As String) 'writes the given log event to the log file, but doesn't repeat an instance if it is identical to the immediately preceding item
		
        Dim item As String
        On Error Resume Next
        item = key
        ' Only suppresses an exact repeat of the event logged just before by this process.
        ' PrevLogItem changes only when a line is written.
        If PrevLogItem <> Action & logdoc & item Then 'if not repeating the last event
            ' Tab-separated fields: user, action, doc, key, then date/time.
            WriteFileLine(DBPath & "CONFIG\logs\log.DAT", UserName & TB & Action & TB & logdoc & TB & item & TB & Today & "/" & TimeOfDay, True)
            PrevLogItem = Action & logdoc & item
        End If
        
	End Sub
	
	Sub Logxfer(ByRef srcdoc As String, ByRef destdoc As String) 'writes the given file transfer to the transfer log
		
        On Error Resume Next
        Dim doclist As String
		Dim partnum As String
        doclist = srcdoc
        partnum = destdoc
        ' The source folder is doclist with the file name cut off the end, e.g. "C:\a\b.dwg" gives
        ' "C:\a\" when the file part is "b.dwg".
        Dim fileonly As String = getfilefrompath(doclist)
        'logs file xfer
        WriteFileLine(DBPath & "CONFIG\logs\xfr.DAT", fileonly & TB & _
                      "transferred from: " & Left(doclist, Len(doclist) - Len(fileonly)) & " to: " & partnum & ", " & _
                      Today & "/" & TimeOfDay & ", by: " & UserName, True)
        
	End Sub
	
	Sub LogUser(ByVal loggingin As Boolean)
		
        On Error Resume Next
        Dim LogItem As String
		
		If loggingin Then
            LogItem = "'" & UserName & "' logged IN workstation '" & computername & "' on " & Today & "/" & TimeOfDay
			WriteFileLine(DBPath & "CONFIG\logs\usr.DAT", LogItem, True)
		Else
            LogItem = "'" & UserName & "' logged OUT workstation '" & computername & "' on " & Today & "/" & TimeOfDay
			WriteFileLine(DBPath & "CONFIG\logs\usr.DAT", LogItem, True)
		End If
	End Sub
	
	Sub WriteFileLine(ByRef infile As String, ByRef instring As String, ByRef wfltype As Boolean) 'writes a line to the file named in the variable
		
        ' Errors such as a missing logs folder or a locked file are swallowed, so a failed log
        ' write never stops the caller.
        On Error Resume Next
        ' A True wfltype appends and a False one overwrites. All logs are written as UTF-16 text,
        ' so readers must use the same encoding.
        Using writer As New StreamWriter(infile, wfltype, System.Text.Encoding.Unicode)
            writer.WriteLine(instring)
            writer.Close()
        End Using

	End Sub
End Module
