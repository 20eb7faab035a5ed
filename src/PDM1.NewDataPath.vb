' Builds a new database folder tree at datapath and seeds it from the database currently in use at
' DBPath. The target root is created if needed and probed for write access; when that fails the
' user is offered a restart as administrator, or the routine stops if already elevated. The
' standard subfolders are then made, plus the folders of modules switched on by global flags.
' Password files and configuration files are copied from the current CONFIG folder, asking first
' for the optional ones, and defaults are written where nothing can be copied. Category files and
' supplier records are copied on request, or three sample supplier records are written when the
' current database has none; apart from the category text files, which are cleared first, files
' already in the target are left untouched.
Imports System.IO
Imports System.Data.SqlClient
Imports WinNTSecurity
Imports System.Net.Mail
Imports System.Drawing.Color
Imports System.Management

Partial Module PDM1

    ''' <summary>
    ''' datapath is the new root and must end with a path separator, because every folder and file
    ''' name below is appended to it directly, as in datapath &amp; "CONFIG\"; DBPath, the source
    ''' root, is used the same way.
    ''' </summary>
    Public Sub MakeNewDataPath(ByRef datapath As String)
        ' With On Error Resume Next a failing statement is skipped and the next one runs, which is
        ' why each create is followed by an existence check rather than a Try block; a failed copy
        ' or write further down also passes without a message.
        On Error Resume Next

        Dim filename, fname As String
        Dim resp2 As MsgBoxResult
        Dim item As Integer

        ' DoEvents lets the wait cursor appear before the folder and file work starts.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' In debug mode both roots are shown before anything on disk is touched.
        If debugmode = True Then MsgBox("Source: " & DBPath & ", dest: " & datapath)
        ' A missing root is created and then checked again, since any exception from
        ' CreateDirectory is swallowed; if it is still missing, the process lacks the right to
        ' create it.
        If Not Directory.Exists(datapath) Then
            My.Computer.FileSystem.CreateDirectory(datapath)
            If Not Directory.Exists(datapath) Then
                ' Without elevation the user is offered a restart as administrator; when already
                ' elevated there is nothing further to try, so the routine stops before creating
                ' any subfolder.
                If Not (isElevated) Then
                    elevateprocess("PDMLynx needs to restart 'as administrator' to create new database.  Try again to create new database after the restart.")
                Else
                    MsgBox("PDMLynx can't create new database.  See an administrator.")
                    Exit Sub
                End If
            End If
        Else
            ' The folder already exists, so write rights are probed by creating and removing a
            ' throwaway subfolder.
            My.Computer.FileSystem.CreateDirectory(datapath & "testfolder\")
            ' Same decision as for a missing root: no probe folder means no write access to the
            ' existing folder.
            If Not Directory.Exists(datapath & "testfolder\") Then
                If Not (isElevated) Then
                    elevateprocess("PDMLynx needs to restart 'as administrator' to create new database.  Try again to create new database after the restart.")
                Else
                    MsgBox("PDMLynx can't create new database.  See an administrator.")
                    Exit Sub
                End If
            End If
            ' The probe folder is removed so it does not remain in the new database;
            ' Directory.Delete without the recursive flag only removes an empty folder, and
            ' nothing is put into it.
            Directory.Delete(datapath & "testfolder\")
        End If

        ' Dir$ with the Directory attribute returns an empty string when nothing matches, so each
        ' line creates a folder only when it is absent. CONFIG must exist before the copy steps
        ' below write into it. Each *Path value is a relative name appended to the root.
        If Dir$(datapath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath)
        If Dir$(datapath & BOMPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & BOMPath)
        If Dir$(datapath & "CONFIG\", FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & "CONFIG\")

        If Dir$(datapath & AssignPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & AssignPath)
        If Dir$(datapath & CategoryPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & CategoryPath)
        If Dir$(datapath & CompliancePath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & CompliancePath)
        If Dir$(datapath & LoginPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & LoginPath)
        If Dir$(datapath & LogPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & LogPath)
        If Dir$(datapath & NotifPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & NotifPath)
        If Dir$(datapath & ConfigCurrentPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ConfigCurrentPath)
        If Dir$(datapath & ConfigHistoryPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ConfigHistoryPath)
        If Dir$(datapath & ECOPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ECOPath)
        If Dir$(datapath & ECOApprovalPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ECOApprovalPath)
        If Dir$(datapath & ECRPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ECRPath)
        If Dir$(datapath & TempPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & TempPath)
        If Dir$(datapath & PartsPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & PartsPath)
        If Dir$(datapath & PNCustAttribPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & PNCustAttribPath)
        If Dir$(datapath & PNDatasheetPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & PNDatasheetPath)
        If Dir$(datapath & PNSupplyPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & PNSupplyPath)
        If Dir$(datapath & PNSupplyDocPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & PNSupplyDocPath)
        If Dir$(datapath & WatchPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & WatchPath)
        If Dir$(datapath & SupplyPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & SupplyPath)
        If Dir$(datapath & SupplyDocPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & SupplyDocPath)
        'sales entry extension
        If SALES_ENTRY = True Then
            ' Module folders are made only while the matching flag is on, so a database built with
            ' a flag off lacks that module's folders.
            If Dir$(datapath & OrderPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & OrderPath)
            If Dir$(datapath & OrderHistoryPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & OrderHistoryPath)
        End If

        If RMA_ACCESS = True Then
            If Dir$(datapath & TrackPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & TrackPath)
            If Dir$(datapath & FailAnalPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & FailAnalPath)
            If Dir$(datapath & UpgradePath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & UpgradePath)
        End If

        If WORK_MGR = True Then
            If Dir$(datapath & SchedulePath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & SchedulePath)
            If Dir$(datapath & ScheduleHistoryPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ScheduleHistoryPath)
        End If

        If SHIP_LOG = True Then
            If Dir$(datapath & ShiplogPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ShiplogPath)
        End If


        If PRODCONFIG_VIEW = True Then
            If Dir$(datapath & ProdConfigPath, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(datapath & ProdConfigPath)
        End If


        'copy psw files from existing to new
        ' The pass files are written with upper-case names (PCHECK2.PSW, WRKSTN2.PSW), which is how
        ' a case-sensitive file system matches them.
        For Each filename In My.Computer.FileSystem.GetFiles(DBPath & "CONFIG\", FileIO.SearchOption.SearchTopLevelOnly, "*.PSW")
            ' The whole path is upper-cased, so the copied file gets an upper-case name; the
            ' database path is kept in upper case, so the source is still found.
            filename = UCase(filename)
            'copy file if not exist
            fname = getfilefrompath(filename)
            ' Pass files already in the target are kept; only missing ones are copied from the
            ' current CONFIG folder, top level only, so subfolders of CONFIG are ignored.
            If File.Exists(datapath & "CONFIG\" & fname) = False Then
                FileCopy(filename, datapath & "CONFIG\" & fname)
                ' SetAttr sets the attributes to exactly Hidden, replacing any read-only or
                ' archive bit the copy carried over.
                SetAttr(datapath & "CONFIG\" & fname, FileAttribute.Hidden)
            End If
        Next

        'copy files if exist to new
        If File.Exists(DBPath & "CONFIG\PN.CFG") = True And File.Exists(datapath & "CONFIG\PN.CFG") = False Then
            ' Each optional configuration is offered only when the current database has it and the
            ' new one does not, so running this again on a partly built folder neither asks about
            ' nor overwrites a file already in place.
            resp2 = MsgBox("Copy Part Number configuration from current database?", MsgBoxStyle.YesNo)
            If resp2 = MsgBoxResult.Yes Then
                FileCopy(DBPath & "CONFIG\PN.CFG", datapath & "CONFIG\PN.CFG")
            End If
        End If

        If File.Exists(DBPath & "CONFIG\DOCS.CFG") = True And File.Exists(datapath & "CONFIG\DOCS.CFG") = False Then
            resp2 = MsgBox("Copy Documents configuration from current database?", MsgBoxStyle.YesNo)
            If resp2 = MsgBoxResult.Yes Then
                FileCopy(DBPath & "CONFIG\DOCS.CFG", datapath & "CONFIG\DOCS.CFG")
                ' The copied DOCS.CFG is loaded line by line into frmNull.lstFile, and those items
                ' are scanned for document folder entries that the new database will need.
                LoadfiletoList(datapath & "CONFIG\DOCS.CFG", frmNull.lstFile)
                'create directories on new system too
                For item = 0 To frmNull.lstFile.Items.Count - 1
                    filename = frmNull.lstFile.Items(item).ToString

                    ' InStr with a binary compare is case-sensitive, so only the exact lower-case
                    ' keys match; lines with neither key become empty and are skipped.
                    If InStr(filename, "primary path=", CompareMethod.Binary) > 0 Then
                        filename = GetRightOf(filename, "primary path=")    'trim head
                    ElseIf InStr(filename, "secondary path=", CompareMethod.Binary) > 0 Then
                        filename = GetRightOf(filename, "secondary path=")    'trim head
                    Else
                        filename = ""
                    End If

                    ' A bare "\" names the root, which already exists, so it is cleared; otherwise
                    ' one trailing separator is dropped, so "primary path=Drawings\" gives
                    ' "Drawings" and creates datapath & "Drawings".
                    If filename = "\" Then filename = ""
                    If filename <> "" Then If Right(filename, 1) = "\" Then filename = Left(filename, Len(filename) - 1)

                    If filename <> "" Then
                        ' Directory.CreateDirectory also makes any missing intermediate folders,
                        ' so a nested value such as "Docs\Released" is created in one call.
                        If Not Directory.Exists(datapath & filename) Then System.IO.Directory.CreateDirectory(datapath & filename)
                    End If
                Next
            End If
        End If

        If File.Exists(DBPath & "CONFIG\ASS.CFG") = True And File.Exists(datapath & "CONFIG\ASS.CFG") = False Then
            ' ASS.CFG is copied without asking when the current database has one.
            FileCopy(DBPath & "CONFIG\ASS.CFG", datapath & "CONFIG\ASS.CFG")
        End If

        ' When there was nothing to copy, a default ASS.CFG is written key by key; as with every
        ' generated file here, the first WriteFileLine call passes False and later ones pass True,
        ' an order to keep when adding keys.
        If Not (File.Exists(datapath & "CONFIG\ASS.CFG")) Then
            filename = datapath & "CONFIG\ASS.CFG"
            WriteFileLine(filename, "NOASSALLEDIT", False)
            WriteFileLine(datapath & "CONFIG\ASS.CFG", "AUTOASSIGN=TRUE", True)
            WriteFileLine(datapath & "CONFIG\ASS.CFG", "EXPORTSEPREV=FALSE", True)
            WriteFileLine(datapath & "CONFIG\ASS.CFG", "SHOWTREESTATCOLOR=TRUE", True)
            WriteFileLine(datapath & "CONFIG\ASS.CFG", "DEFAULTSTATUS=OK", True)
        End If

        If File.Exists(DBPath & "CONFIG\CUSTPNATT.CFG") = True And File.Exists(datapath & "CONFIG\CUSTPNATT.CFG") = False Then
            resp2 = MsgBox("Copy Part Number custom attributes from current database?", MsgBoxStyle.YesNo)
            If resp2 = MsgBoxResult.Yes Then
                FileCopy(DBPath & "CONFIG\CUSTPNATT.CFG", datapath & "CONFIG\CUSTPNATT.CFG")
            End If
        End If

        If File.Exists(DBPath & "CONFIG\ECOS.CFG") = True And File.Exists(datapath & "CONFIG\ECOS.CFG") = False Then
            ' The prompt text takes the configured CmpnyECOname, so the wording follows whatever
            ' name that global holds.
            resp2 = MsgBox("Copy " & CmpnyECOname & " signoff groups from current database?", MsgBoxStyle.YesNo)
            If resp2 = MsgBoxResult.Yes Then
                FileCopy(DBPath & "CONFIG\ECOS.CFG", datapath & "CONFIG\ECOS.CFG")
            End If
        End If

        If File.Exists(DBPath & "CONFIG\ECOS1.CFG") = True And File.Exists(datapath & "CONFIG\ECOS1.CFG") = False Then
            resp2 = MsgBox("Copy " & CmpnyECOname & " 'prioirty classes' and 'effects of changes' from current database?", MsgBoxStyle.YesNo)
            If resp2 = MsgBoxResult.Yes Then
                FileCopy(DBPath & "CONFIG\ECOS1.CFG", datapath & "CONFIG\ECOS1.CFG")
            End If
        End If

        ' These six files are copied silently, under the same rule: only when present in the
        ' current database and absent from the new one.
        If File.Exists(DBPath & "CONFIG\ORG.CFG") = True And File.Exists(datapath & "CONFIG\ORG.CFG") = False Then FileCopy(DBPath & "CONFIG\ORG.CFG", datapath & "CONFIG\ORG.CFG")
        If File.Exists(DBPath & "CONFIG\REG.CFG") = True And File.Exists(datapath & "CONFIG\REG.CFG") = False Then FileCopy(DBPath & "CONFIG\REG.CFG", datapath & "CONFIG\REG.CFG")
        If File.Exists(DBPath & "CONFIG\SRCCD.CFG") = True And File.Exists(datapath & "CONFIG\SRCCD.CFG") = False Then FileCopy(DBPath & "CONFIG\SRCCD.CFG", datapath & "CONFIG\SRCCD.CFG")
        If File.Exists(DBPath & "CONFIG\STAT2.CFG") = True And File.Exists(datapath & "CONFIG\STAT2.CFG") = False Then FileCopy(DBPath & "CONFIG\STAT2.CFG", datapath & "CONFIG\STAT2.CFG")
        If File.Exists(DBPath & "CONFIG\EMAIL2.CFG") = True And File.Exists(datapath & "CONFIG\EMAIL2.CFG") = False Then FileCopy(DBPath & "CONFIG\EMAIL2.CFG", datapath & "CONFIG\EMAIL2.CFG")
        If File.Exists(DBPath & "CONFIG\BOM.CFG") = True And File.Exists(datapath & "CONFIG\BOM.CFG") = False Then FileCopy(DBPath & "CONFIG\BOM.CFG", datapath & "CONFIG\BOM.CFG")

        MakeNewFilecvt1File(datapath)

        'prod category replication
        If File.Exists(DBPath & "CONFIG\CAT.CFG") = True And File.Exists(datapath & "CONFIG\CAT.CFG") = False Then
            resp2 = MsgBox("Copy Product Categories from current database?", MsgBoxStyle.YesNo)
            If resp2 = MsgBoxResult.Yes Then
                ' CAT.CFG and the category .TXT files are copied together only when the user
                ' accepts, so the list and the category files come from the same database.
                FileCopy(DBPath & "CONFIG\CAT.CFG", datapath & "CONFIG\CAT.CFG")

                'delete any existing categories in new DB
                For Each filename In My.Computer.FileSystem.GetFiles(datapath & CategoryPath, FileIO.SearchOption.SearchTopLevelOnly, "*.TXT")
                    ' Category files already in the new database are deleted first so the set ends
                    ' up matching the current database; without this, stale .TXT files would
                    ' remain beside the copied ones.
                    Kill(filename)
                Next

                'copy file if not exist
                For Each filename In My.Computer.FileSystem.GetFiles(DBPath & CategoryPath, FileIO.SearchOption.SearchTopLevelOnly, "*.TXT")
                    fname = getfilefrompath(filename)
                    ' After the clearing above this test only skips a file that could not be
                    ' deleted.
                    If File.Exists(datapath & CategoryPath & fname) = False Then
                        FileCopy(filename, datapath & CategoryPath & fname)
                    End If
                Next
            End If
        End If

        'supplier replication
        If fdir(DBPath & "Suppliers\" & "*.DAT") <> "" Then
            ' fdir is given a wildcard under the literal Suppliers\ folder, and a non-empty result
            ' is taken to mean the current database has supplier records; the copy loop reads
            ' SupplyPath and the sample files are written under the literal name, so both must
            ' refer to the same folder.
            resp2 = MsgBox("Copy Supplier data from current database?", MsgBoxStyle.YesNo)
            If resp2 = MsgBoxResult.Yes Then
                'copy file if not exist
                For Each filename In My.Computer.FileSystem.GetFiles(DBPath & SupplyPath, FileIO.SearchOption.SearchTopLevelOnly, "*.DAT")
                    ' Upper-casing the full path before taking the file name gives the copy an
                    ' upper-case name, as in the pass file loop.
                    filename = UCase(filename)
                    fname = getfilefrompath(filename)
                    If File.Exists(datapath & SupplyPath & fname) = False Then
                        FileCopy(filename, datapath & SupplyPath & fname)
                    End If
                Next
            End If
        Else
            'create suppliers
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Type=Distributor", False)
            ' With no supplier data to copy, three sample records 0001, 0002 and 0003 are written;
            ' each has the same keys in the same order, the type, name, address and website, two
            ' contact blocks of eight fields, then notes, and empty values are still written as
            ' Key= lines so every key is present.
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Name=Generic Distributors", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Add1=123 Anylane Ln.", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Add2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "City=Anyburg", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "State=MN", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Country=USA", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "PostCode=00000", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Website=www.gendists.com", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Sal1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "FirstName1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "LastName1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Title1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Email1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "WorkPhone1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "CellPhone1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "FAX1=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Sal2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "FirstName2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "LastName2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Title2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Email2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "WorkPhone2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "CellPhone2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "FAX2=", True)
            WriteFileLine(datapath & "Suppliers\0001.DAT", "Notes=", True)

            ' Second sample record; its first line again passes False, starting file 0002 the same
            ' way as 0001.
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Type=Manufacturer", False)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Name=Acme Manufacturing", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Add1=124 Anystreet St.", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Add2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "City=Anycity", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "State=MA", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Country=USA", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "PostCode=00000", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Website=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Sal1=Ms.", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "FirstName1=Sandy", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "LastName1=Anyone", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Title1=Support Engineer", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Email1=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "WorkPhone1=888-555-1212", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "CellPhone1=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "FAX1=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Sal2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "FirstName2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "LastName2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Title2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Email2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "WorkPhone2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "CellPhone2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "FAX2=", True)
            WriteFileLine(datapath & "Suppliers\0002.DAT", "Notes=", True)

            ' Third sample record, written in the same key order as the other two so all three
            ' share one layout.
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Type=Mfg Rep.", False)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Name=Generic Mfg. Rep", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Add1=123 Anyroad Rd.", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Add2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "City=Anytown", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "State=MA", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Country=USA", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "PostCode=00000", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Website=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Sal1=Mr.", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "FirstName1=John", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "LastName1=Anyone", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Title1=Sales Rep.", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Email1=JAnyone@GenericMfgRep.com", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "WorkPhone1=888-555-1212", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "CellPhone1=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "FAX1=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Sal2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "FirstName2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "LastName2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Title2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Email2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "WorkPhone2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "CellPhone2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "FAX2=", True)
            WriteFileLine(datapath & "Suppliers\0003.DAT", "Notes=", True)
        End If

        ' The default cursor is restored once every step has run, whether or not the user accepted
        ' any of the copy prompts.
        Cursor.Current = Cursors.Default
    End Sub

End Module
