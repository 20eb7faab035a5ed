Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System.Management
Imports System.DirectoryServices
Partial Module PDM1


#Region "File Handling"
    'Gets the Date a File was created
    Function GetFileDateCreated(ByRef filespec As String) As String
        On Error Resume Next
        Dim FileDT As Date
        Dim fstr As String = ""

        FileDT = File.GetCreationTime(filespec)
        ' CStr renders the date in the current regional format, so the text suits display, not
        ' parsing or comparing. There is no existence check, so a missing file still yields a date
        ' string rather than "".
        fstr = CStr(FileDT)
        GetFileDateCreated = fstr
    End Function
    'Gets the Date a Folder was created
    Function GetDirDateCreated(ByRef filespec As String) As String
        On Error Resume Next
        Dim FileDT As Date
        Dim fstr As String = ""

        FileDT = Directory.GetCreationTime(filespec)
        fstr = CStr(FileDT)
        GetDirDateCreated = fstr
    End Function
    'Gets the Date a File was Accessed
    Function GetFileDateAccessed(ByRef filespec As String) As String
        On Error Resume Next
        Dim FileDT As Date
        FileDT = File.GetLastAccessTime(filespec)
        GetFileDateAccessed = CStr(FileDT)
    End Function
    'Gets the Date a File was Last Updated as an integer
    Function GetFileDateUpdated(ByRef infile As String) As Long
        On Error Resume Next
        Dim fdate As Date = File.GetLastWriteTime(infile)
        ' Builds yyyyMMddHHmmss as one number, e.g. 3 Apr 2007 14:05:09 gives 20070403140509. A
        ' larger value means later, and it fits in a Long. LoadtMPL stores this as text in the
        ' registry, so changing the layout makes every stored stamp mismatch once.
        GetFileDateUpdated = CLng(Format(fdate.Year, "0000") & Format(fdate.Month, "00") & Format(fdate.Day, "00") & Format(fdate.Hour, "00") & Format(fdate.Minute, "00") & Format(fdate.Second, "00"))
    End Function
    'Gets the Date a File was Last Updated 
    Function GetFileDateModified(ByRef filespec As String) As String
        On Error Resume Next
        Dim FileDT As String = ""
        ' A missing file gives "" rather than a date.
        If File.Exists(filespec) Then
            FileDT = CStr(FileDateTime(filespec))
        End If
        GetFileDateModified = FileDT
    End Function
    'Gets the Date a Folder was last updated
    Function GetFolderDateModified(ByRef filespec As String) As String
        On Error Resume Next
        Dim fstr As String = ""
        Dim tdate As Date
        Dim dirinfo As System.IO.DirectoryInfo

        ' A missing folder gives "" rather than a date.
        If System.IO.Directory.Exists(filespec) Then
            dirinfo = New IO.DirectoryInfo(filespec)
            tdate = dirinfo.LastWriteTime
            fstr = tdate.ToString
        End If

        GetFolderDateModified = fstr
    End Function
    'Gets the Date a File was Modified
    Function GetFileDateModifiedLong(ByVal filespec As String) As Long
        On Error Resume Next
        Dim tdate As Date = File.GetLastWriteTime(filespec)

        ' Year times 365 plus day of year, e.g. day 93 of 2007 gives 365*2007+93 = 732648.
        GetFileDateModifiedLong = CLng(365 * Val(tdate.Year) + Val(tdate.DayOfYear))
    End Function
    ''' <summary>
    ''' Returns the text "True" or "False", not a Boolean. Allowed ASCII codes are digits, letters,
    ''' '-', '.', '_' and 8 (backspace).
    ''' </summary>
    Function usernamechars(ByRef inasc As Integer) As String
        On Error Resume Next
        usernamechars = CStr(False)
        If inasc >= 48 And inasc <= 57 Then usernamechars = CStr(True)
        If inasc >= 65 And inasc <= 90 Then usernamechars = CStr(True)
        If inasc >= 97 And inasc <= 122 Then usernamechars = CStr(True)
        If inasc = 45 Then usernamechars = CStr(True)
        If inasc = 46 Then usernamechars = CStr(True)
        If inasc = 95 Then usernamechars = CStr(True)
        If inasc = 8 Then usernamechars = CStr(True)
    End Function
    ''' <summary>
    ''' Same contract as usernamechars. It also allows ':', '\', space (through VIEW_BACKLOG) and
    ''' '$', so drive paths such as C:\ pass.
    ''' </summary>
    Function filenamechars(ByRef inasc As Integer) As String
        On Error Resume Next
        filenamechars = CStr(False)
        If inasc >= 48 And inasc <= 57 Then filenamechars = CStr(True)
        If inasc >= 65 And inasc <= 90 Then filenamechars = CStr(True)
        If inasc >= 97 And inasc <= 122 Then filenamechars = CStr(True)
        If inasc = 58 Then filenamechars = CStr(True)
        If inasc = 92 Then filenamechars = CStr(True)
        If inasc = VIEW_BACKLOG Then filenamechars = CStr(True)
        If inasc = 45 Then filenamechars = CStr(True)
        If inasc = 46 Then filenamechars = CStr(True)
        If inasc = 36 Then filenamechars = CStr(True)
        If inasc = 95 Then filenamechars = CStr(True)
        If inasc = 8 Then filenamechars = CStr(True)

    End Function

    ''' <summary>
    ''' Narrower than filenamechars because '.', '_', ':' and '$' are refused. Digits, letters, '\',
    ''' space, '-' and backspace pass.
    ''' </summary>
    Function dirnamechars(ByRef inasc As Integer) As String
        On Error Resume Next
        dirnamechars = CStr(False)
        If inasc >= 48 And inasc <= 57 Then dirnamechars = CStr(True)
        If inasc >= 65 And inasc <= 90 Then dirnamechars = CStr(True)
        If inasc >= 97 And inasc <= 122 Then dirnamechars = CStr(True)
        If inasc = 92 Then dirnamechars = CStr(True)
        If inasc = VIEW_BACKLOG Then dirnamechars = CStr(True)
        If inasc = 45 Then dirnamechars = CStr(True)
        If inasc = 8 Then dirnamechars = CStr(True)

    End Function

#End Region

    Sub StringtoList(ByRef instrg As String, ByRef outlist As ListBox)
        'Converts a delimited string into a listbox
        On Error Resume Next
        ' CRLF must be set and two characters long, since each cut skips two characters past the
        ' match. An empty line becomes a " " item. A trailing CRLF adds no empty item, and empty
        ' input adds nothing.
        Dim tstr As String = instrg
        Do While Len(tstr) > 0
            If InStr(tstr, CRLF) = 0 Then
                outlist.Items.Add(tstr)
                Exit Do
            End If
            If InStr(tstr, CRLF) = 1 Then
                outlist.Items.Add(" ")
            Else
                outlist.Items.Add(Left(tstr, InStr(tstr, CRLF) - 1))
            End If
            tstr = Right(tstr, Len(tstr) - (InStr(tstr, CRLF) + 1))
        Loop
    End Sub

    Function getrootauth(ByRef tstr As String) As String
        'returns the root of an auth number
        On Error Resume Next
        getrootauth = ""
        If Trim(tstr) = "" Then Exit Function
        ' Drops three leading characters when the text starts with capital "T", otherwise two,
        ' then drops the last four. E.g. "AB12345678" and "TAB12345678" both give "1234".
        If Left(tstr, 1) = "T" Then
            getrootauth = Right(tstr, Len(tstr) - 3)
        Else
            getrootauth = Right(tstr, Len(tstr) - 2)
        End If
        getrootauth = Left(getrootauth, Len(getrootauth) - 4)
    End Function

    Function getoptionauth(ByRef tstr As String) As String
        ' returns only the option characters in an auth number
        On Error Resume Next
        ' Drops only the first two characters, whatever the first one is, and keeps all the rest.
        getoptionauth = Right(tstr, Len(tstr) - 2)
    End Function

#Region "MPL Handling Subs"

#Region "Parts List Handling"

    ''' <summary>
    ''' MPL lines hold PN, desc, note, UOM, crit, status, statby and srccode, separated by TB. A
    ''' line without any TB gives "" here even if it holds a part number.
    ''' </summary>
    Function GetPartsLinePN(ByRef LineIn As String) As String
        'Returns the part number used in a master mpl string
        On Error Resume Next
        GetPartsLinePN = ""
        If InStr(LineIn, TB) > 0 Then
            GetPartsLinePN = GetLeftOf(LineIn, TB)
        End If
    End Function

    Function GetPartsLineDesc(ByRef LineIn As String) As String
        'Returns the part description used in a master mpl string
        On Error Resume Next
        Dim NodeIn As String = LineIn
        GetPartsLineDesc = ""
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            GetPartsLineDesc = Left(NodeIn, InStr(NodeIn, TB) - 1)
        Else
            ' With no TB at all, the whole line is returned as the description.
            If Len(NodeIn) > 0 Then
                GetPartsLineDesc = NodeIn
            End If
        End If
    End Function

    Function GetPartsLineNote(ByRef LineIn As String) As String
        'Returns the part note used in a master mpl string
        On Error Resume Next
        Dim NodeIn As String = LineIn
        GetPartsLineNote = ""
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        ' Needs three TBs, because the note is returned only when a TB follows it.
        If InStr(NodeIn, TB) > 0 Then
            GetPartsLineNote = Left(NodeIn, InStr(NodeIn, TB) - 1)
        End If
    End Function

    Function GetPartsLineUOM(ByRef LineIn As String) As String
        'Returns the part Unit of Measure used in a master mpl string
        On Error Resume Next
        Dim NodeIn As String = LineIn
        GetPartsLineUOM = ""
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        ' Needs four TBs, because the UOM is returned only when a TB follows it.
        If InStr(NodeIn, TB) > 0 Then
            GetPartsLineUOM = Left(NodeIn, InStr(NodeIn, TB) - 1)
        End If
    End Function

    Function GetPartsLineCrit(ByRef LineIn As String) As Boolean
        'Returns a boolean if the part Critical Status is used in a master mpl string
        On Error Resume Next
        Dim NodeIn As String = LineIn
        GetPartsLineCrit = False
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        ' True only when GetLeftOf gives exactly capital "C" for the fifth field. Needs five TBs.
        If InStr(NodeIn, TB) > 0 Then
            If GetLeftOf(NodeIn, TB) = "C" Then
                GetPartsLineCrit = True
            End If
        End If
    End Function

    Function GetPartsLineStatus(ByRef LineIn As String) As String
        'Returns a string if the part Status is used in a master mpl string
        On Error Resume Next
        Dim NodeIn As String = LineIn
        GetPartsLineStatus = ""
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        ' Needs six TBs, because the status is returned only when a TB follows it.
        If InStr(NodeIn, TB) > 0 Then
            GetPartsLineStatus = Left(NodeIn, InStr(NodeIn, TB) - 1)
        End If
    End Function

    Function GetPartsLineStatBy(ByRef LineIn As String) As String
        'Returns the Part Status approver used in a master mpl string
        On Error Resume Next
        Dim NodeIn As String = LineIn
        GetPartsLineStatBy = ""
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
            ' Needs a seventh TB. Without it Left gets -1 and fails, and On Error Resume Next
            ' leaves the result "".
            GetPartsLineStatBy = Left(NodeIn, InStr(NodeIn, TB) - 1)
        End If
    End Function

    Function GetPartsLineSrcCode(ByRef LineIn As String) As String
        'Returns the Part Source Code used in a master mpl string
        On Error Resume Next
        Dim NodeIn As String = LineIn
        GetPartsLineSrcCode = ""
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
        End If
        If InStr(NodeIn, TB) > 0 Then
            NodeIn = Right(NodeIn, Len(NodeIn) - InStr(NodeIn, TB))
            ' Everything after the seventh TB is returned, including any further TBs.
            GetPartsLineSrcCode = NodeIn
        End If
    End Function

#End Region

#Region "MPL, PRF and ASRBOM Loaders"

    Sub LoadtMPL()
        'Check to see if the local tmpl file is current; if not clear the local copies, otherwise load them
        On Error Resume Next
        Dim O1 As String
        Dim S1 As String
        Dim B1 As Boolean
        Dim I1 As Long

        Cursor.Current = Cursors.WaitCursor
        ' MPLdate holds, as text, the GetFileDateUpdated stamp of the shared tmpl.dat at the last
        ' refresh. A mismatch means the shared file changed and the local copies are stale.
        CurMPLdate = Trim(RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MPLdate"))
        O1 = fdir(DBPath & "parts\tmpl.dat")
        I1 = GetFileDateUpdated(DBPath & "parts\tmpl.dat")
        If (O1 = "" Or Not CurMPLdate = CStr(I1)) Then
            ' When fdir gives "", a tmpl.dat holding the current time and date is written first,
            ' so the shared file has a stamp to record.
            If O1 = "" Then
                S1 = CStr(TimeOfDay() & CStr(Today))
                B1 = False
                WriteFileLine(DBPath & "parts\tmpl.dat", S1, B1)
            End If
            ' This branch only clears and deletes. The lists stay empty and nothing is reloaded
            ' here.
            frmNull.lstMPL.Items.Clear()
            frmNull.lstPRF.Items.Clear()
            If File.Exists(LocalDataPath & TMPLFILE) = True Then DeleteFile(LocalDataPath & TMPLFILE, False)
            If File.Exists(LocalDataPath & TPRFFILE) = True Then DeleteFile(LocalDataPath & TPRFFILE, False)
            ' Read again rather than reusing I1, because the write above may have created the
            ' file. Storing I1 would make the next call refresh again.
            CurMPLdate = CStr(GetFileDateUpdated(DBPath & "parts\tmpl.dat"))
            RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MPLdate", CurMPLdate)
            Cursor.Current = Cursors.Default
        Else
            If File.Exists(LocalDataPath & TMPLFILE) = True Then
                LoadfiletoList(LocalDataPath & TMPLFILE, frmNull.lstMPL)
            End If
            If File.Exists(LocalDataPath & TPRFFILE) = True Then
                LoadfiletoList(LocalDataPath & TPRFFILE, frmNull.lstPRF)
            End If

        End If
        ' Resets the cursor on the loading branch as well, which does not reset it itself.
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#End Region

#Region "Part Attributes Decoder"

    Function GetPartAttribs(ByRef inkey As String) As PARTATTRIB
        'This function decodes a part number into its attributes from the MPL
        'First the master parts list is searched based on the keyword as a part number.  
        'inkey - the part number 
        'If found the details from the master parts list are returned in a structure.
        'Output
        '   GetPartAttribs.pn & TB - part number
        '   GetPartAttribs.desc & TB - part description
        '   GetPartAttribs.note & TB - part specific note
        '   GetPartAttribs.uom & TB - part unit of measure
        '   GetPartAttribs.crit & TB - boolean true if critical part
        '   GetPartAttribs.status()  & TB - string with part status (CDEU)
        '   GetPartAttribs.statby & TB - person who updated the status
        '   GetPartAttribs.srccode & TB - code for dimensional units (B=metric=0.254mm, O=English=1/100in)
        'Global variables used - none
        'Sub routines or functions used
        '   GetLeftOf(LineIn, TB) - Returns the leftmost TB delimited portion of the string
        '   GetPnInfo(tstr) - Returns the TB Delimited master parts list entry for the part number searched on
        'Revision 4.00.01 04/03/2007
        On Error Resume Next
        Dim tstr As String

        ' The fields listed below are set to "" or False so callers get those values rather than
        ' Nothing.
        GetPartAttribs = Nothing
        GetPartAttribs.pn = ""
        GetPartAttribs.desc = ""
        GetPartAttribs.note = ""
        GetPartAttribs.uom = ""
        GetPartAttribs.status = ""
        GetPartAttribs.statby = ""
        GetPartAttribs.crit = False

        tstr = GetPnInfo(inkey)

        ' A missing part shows only as inkey in pn and the fixed message in desc. Note, uom,
        ' status and statby stay "" and crit stays False.
        If tstr = "" Then
            GetPartAttribs.pn = inkey
            GetPartAttribs.desc = "Part not found in Master Parts List."
            Exit Function
        End If
        GetPartAttribs.pn = GetPartsLinePN(tstr)
        GetPartAttribs.desc = GetPartsLineDesc(tstr)
        GetPartAttribs.note = GetPartsLineNote(tstr)
        GetPartAttribs.uom = GetPartsLineUOM(tstr)
        GetPartAttribs.crit = GetPartsLineCrit(tstr)
        ' Only status and srccode are trimmed, and the other fields keep any surrounding spaces.
        GetPartAttribs.status = Trim(GetPartsLineStatus(tstr))
        GetPartAttribs.statby = GetPartsLineStatBy(tstr)
        GetPartAttribs.srccode = Trim(GetPartsLineSrcCode(tstr))
    End Function
#End Region

End Module
