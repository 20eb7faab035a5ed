' Holds the program's shared constants and global state in one module that any form can reach
' without qualifying names: registry key paths, part-number patterns and lengths, configuration
' and data file names, relative folder paths and extensions, permission bit flags, indexes into
' the document-button array, colors, and many public fields that forms use to pass values to each
' other. The routines at the end write report headings into a list box or a late-bound worksheet,
' show a modal alert through two shared fields, and turn stored separator characters back into
' line breaks and tabs. Option Strict Off is what allows AddExcelReportHeading to call Range on a
' worksheet received as a plain Object. Field initializers near the end run in declaration order,
' so fields built from other fields must stay below them.
Option Strict Off
Option Explicit On

Partial Module PDM1
	
	Public Const PassKey As Short = 119
	
	'    .ProdRegLoc: point this to the product registry location
	Public Const ProdRegLoc As String = "SOFTWARE\Belvofen\rennenia"
	''' <summary>
	''' Kept next to ProdRegLoc so that both the current and the earlier registry location can be
	''' named; the two paths differ only in their second segment.
	''' </summary>
	Public Const OldProdRegLoc As String = "SOFTWARE\VelneVik\rennenia"
	''' <summary>
	''' A subkey of ProdRegLoc, so it sits inside the same registry tree as the main product
	''' settings.
	''' </summary>
	Public Const ProdRegFormLoc As String = "SOFTWARE\Belvofen\rennenia\forms"
    ''' <summary>
    ''' Ends with a backslash so that a further subkey name can be appended directly to form a
    ''' complete path.
    ''' </summary>
    Public Const ProdRegSecLoc As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData\S-1-5-18\Components\"
	
	Public Const RegSecCode As String = "7A94B81E00CFB48D947502FF375109E3"
	Public Const RegTrlCode As String = "394710BB53D8C02719ADB639FE5629C3"
	Public Const TrlJunkCode As String = "849303BBDA89302BD7EC9287B0936DA9"
	
	Public Const maxpnlen As Short = 31
	Public Const minpnbody As Short = 2
	
	Public Const desclen As Short = 60
	
	''' <summary>
	''' The same "~" character that AntiBufferText converts into a tab when it decodes stored text.
	''' </summary>
	Public Const ecokeysepchar As String = "~"
	
	''' <summary>
	''' Each of these is a single bracketed character class for the VB Like operator, so each one
	''' matches exactly one character of the tested text.
	''' </summary>
	Public Const allowablechars As String = "[A-Z0-9-.]"
	Public Const allowableHYFLUXchars As String = "[A-Z0-9. ]"
	Public Const allowableprefixchars As String = "[A-Z0-9`]"
	
	Public Const adjustedpnlen As Short = 32
	
	Public Const tablen As Short = 8
	Public Const maxqty As Short = 9999
	
	Public Const fullpnlen As Short = 8
	Public Const rootpnlen As Short = 6
	
	''' <summary>
	''' Like patterns in which # matches one digit: two letters, four digits, a literal R, then one
	''' letter or digit. That adds up to fullpnlen = 8 characters, and "AB1234R5" matches. The root
	''' form is the first six characters (rootpnlen).
	''' </summary>
	Public Const fullpnform As String = "[A-Z][A-Z]####[R][A-Z0-9]"
	Public Const rootpnform As String = "[A-Z][A-Z]####"
	''' <summary>
	''' The prefix form is the two-letter opening of rootpnform, and middlepnform is its four-digit
	''' remainder.
	''' </summary>
	Public Const prfxpnform As String = "[A-Z][A-Z]"
	Public Const middlepnform As String = "####"
	
    
    'Product configuration settings
    
    Public SingleUserPerWkstn As Boolean
    Public IncludeSupply As Boolean
    Public IncludeQuikSpec As Boolean
    Public MultiLanguage As Boolean
    Public CIOisused As Boolean




	'''''''''''''''''''''Administration files
	''''''''''''''''''''''''''''''
	Public Const USERPASSFILE As String = "PCHECK2.PSW"
	''' <summary>
	''' These are bare file names without a folder; the folder comes from elsewhere, for example
	''' from the path constants further down.
	''' </summary>
	Public Const WRKSTNPASSFILE As String = "WRKSTN2.PSW"
	Public Const REROUTEINIFILE As String = "REROUTE.INI"
	Public Const DOCCFGFILE As String = "DOCS.CFG"
	Public Const ASSCFGFILE As String = "ASS.CFG"
	Public Const PARTCFGFILE As String = "PN.CFG"
	Public Const ORGCFGFILE As String = "ORG.CFG"
	Public Const EMAILCFGFILE As String = "EMAIL2.CFG"
	Public Const BOMCFGFILE As String = "BOM.CFG"
	Public Const ORGLIST As String = "ORG.LST"
	Public Const REGCFGFILE As String = "REG.CFG"
	Public Const STATCFGFILE As String = "STAT2.CFG"
	Public Const SRCCDCFGFILE As String = "SRCCD.CFG"
	Public Const COMPCDCFGFILE As String = "COMPL.CFG"
	Public Const PNATTR2FILE As String = "CUSTPNATT.CFG"
	Public Const CATCFGFILE As String = "CAT.CFG"

	'''''''''''''''''''''ECO files
	''''''''''''''''''''''''''''''''
	Public Const ECOCFGFILE As String = "ECOS.CFG"
	Public Const ECOCFG1FILE As String = "ECOS1.CFG"
	Public Const OPENECOFILE As String = "OPEN.ECO"
	Public Const CURRENTECOFILE As String = "CURRENT.ECO"
	
	Public Const ECO1NOTFILE As String = "ECO1NOTFILE"
	Public Const ECO2NOTFILE As String = "ECO2NOTFILE"
	Public Const ECO3NOTFILE As String = "ECO3NOTFILE"
	Public Const ECO4NOTFILE As String = "ECO4NOTFILE"
	Public Const ECO5NOTFILE As String = "ENGMGR"
	Public Const ALLENGSFILE As String = "ENGS"
	Public Const INVOICEFILE As String = "INVOICE"
	Public Const NOTIFTIMEINTERVAL As Integer = 15000
	
	
	'Production tracking Utility executables
	' .ProdCfgExec Name of PDM Configuration editor
	Public Const PRODCFGEXEC As String = "NVcfg*.exe"
	''' <summary>
	''' Each name contains a "*" wildcard, so it is a search pattern that matches any executable
	''' sharing the fixed start, rather than one exact file name.
	''' </summary>
	Public Const RMAEXEC As String = "NVtrk*.exe"
	Public Const TESTLOGEXEC As String = "NVtst*.exe"
    Public Const COMPACKEXEC As String = "NVcpk*.exe"
	Public Const QUIKSPECEXEC As String = "NVqsp*.exe"
	Public Const PROJEXEC As String = "NVprj*.exe"
	Public Const BACKLOGEXEC As String = "NVblg*.exe"
	Public Const ORDEREXEC As String = "NVord*.exe"
	Public Const PRODSKEDEXEC As String = "NVpsd*.exe"
	Public Const OLDSTARTEXEC As String = "pdmstart.exe"
	Public Const STARTEXEC As String = "pdmlynx.exe"
	Public Const DEFAULTVIEWER As String = "notepad.exe"
	
	''' <summary>
	''' Permission bits, one power of two each, from 1 (2^0) up to 131072 (2^17), so several can be
	''' combined in one Integer. For example, EDIT_DOCS Or EDIT_BOMS = 2 + 4 = 6, and (rights And
	''' EDIT_BOMS) &lt;&gt; 0 tests for a single right. All eighteen values fit in a 32-bit Integer.
	''' </summary>
	Public Const ORDER_ENTRY As Integer = 2 ^ 0
	Public Const EDIT_DOCS As Integer = 2 ^ 1
	Public Const EDIT_BOMS As Integer = 2 ^ 2
	Public Const EDIT_PARTS As Integer = 2 ^ 3
	Public Const ADMINISTER As Integer = 2 ^ 4
	Public Const VIEW_BACKLOG As Integer = 2 ^ 5
	Public Const ECO_NOTIFS As Integer = 2 ^ 6
	Public Const EDIT_SCHED As Integer = 2 ^ 7
	Public Const ECO1_SIGNOFF As Integer = 2 ^ 8
	Public Const ECO2_SIGNOFF As Integer = 2 ^ 9
	Public Const ECO3_SIGNOFF As Integer = 2 ^ 10
	Public Const ECO4_SIGNOFF As Integer = 2 ^ 11
	Public Const ENG_MGR As Integer = 2 ^ 12
	Public Const EDIT_ECOS As Integer = 2 ^ 13
	Public Const RMA_INVOICES As Integer = 2 ^ 14
	Public Const LIMITED_ACCESS As Integer = 2 ^ 15
	Public Const EDIT_SUPPLY As Integer = 2 ^ 16
	Public Const EDIT_ECRS As Integer = 2 ^ 17
	
	''' <summary>
	''' Both values are sizes: numattributes (17) equals the value of VIEW_ATTRIB further down.
	''' </summary>
	Public Const maxnumbuttons As Short = 20
	Public Const numattributes As Short = 17
	Public Const TRK_REV_NEL As String = "A"
	Public Const TRK_REV_EL As String = "B"
	Public Const TRK_ROOT As String = "C"
	Public Const DATASHEET As String = "D"
	'Buttons and Doc Array
	Public Const PRI_APP As Integer = 0
	''' <summary>
	''' PRI_APP and SEC_APP select the middle index of doc, docbyref and byrefpathfile, which are
	''' declared with bounds 0 to 2.
	''' </summary>
	Public Const SEC_APP As Integer = 1
	''' <summary>
	''' These values index the last dimension of doc(button, app, field). They run from 0 to 20, and
	''' no constant names index 12, so that slot is never addressed by name.
	''' </summary>
	Public Const BUT_TYPE As Short = 0
	Public Const DEF_LABEL As Short = 1
	Public Const APP_LABEL As Short = 2
	Public Const DOC_PATH As Short = 3
	Public Const DOC_TYPE As Short = 4
	Public Const DOC_EXT1 As Short = 5
	Public Const DOC_EXT2 As Short = 6
	Public Const DOC_EXT3 As Short = 7
	Public Const DOC_EXEC As Short = 8
	Public Const DOC_VIEW As Short = 9
	Public Const DOC_NEW As Short = 10
	Public Const COPY_EXEC As Short = 11
	Public Const ALWAYS_EDIT As Short = 13
	Public Const NE_EXCLUDE As Short = 14
	Public Const VIEW_ONLY As Short = 15
	Public Const ALWAYS_VIEW As Short = 16
	Public Const VIEW_ATTRIB As Short = 17
	Public Const DOC_PKG_EXCL As Short = 18
	Public Const DOC_BY_REF As Short = 19
	Public Const CHKIO As Short = 20
	'Program and File paths
	'New Constants for building paths
	Public Const PROGRAMROOTNAME As String = "RENNENIA"
	Public Const PARTSPRFXFILE As String = "rennenia.PRF"
	Public Const NVPDMHISTORYFILE As String = "rennenia.hst"
	Public Const CIOregfile As String = "CIOreg.dat"
	
	Public Const TMPLFILE As String = "tmpl.dat"
	Public Const TPRFFILE As String = "tprf.dat"
	Public Const LogFile As String = "log"
	Public Const XferFile As String = "xfr"
	Public Const ECRlogFile As String = "ecr"
	Public Const UserLogFile As String = "usr"
	Public Const ImpExpLockFile As String = "pdmlock.dat"
	
	Public Const HiLiteFile As String = "HILITE.DAT"
	
	''' <summary>
	''' Unlike the other file constants, this one already includes its folder; it lies inside
	''' UpgradePath, differing only in letter case, which Windows paths ignore.
	''' </summary>
	Public Const NewUpgrade As String = "tracking\upgrades\newupgrade.txt"
	Public Const RevHistoryFile As String = "revhist.txt"
	Public Const AdminHelpFile As String = "nvpdmhlp.htm"
	Public Const UserHelpFile As String = "nvpdmhlpusr.htm"
	Public Const ECORefFile As String = "curref.dat"
	Public Const UpgradeFile As String = "filecvt1.dat"
	
	Public Const DocInUseFile As String = "docinuse.dat"
	
	'minimum acceptable formatted line length for imported BOM line items
	Public Const MINBOMLINELEN As Short = 50
	Public Const MINJOBLINELEN As Short = 44
	
	'registry constants
	Public Const HKCU As String = "HKEY_CURRENT_USER\"
	''' <summary>
	''' Both roots end with a backslash, so HKLM &amp; ProdRegLoc gives a complete key path
	''' beginning with "HKEY_LOCAL_MACHINE\SOFTWARE\".
	''' </summary>
	Public Const HKLM As String = "HKEY_LOCAL_MACHINE\"
	
	'Form and Control Properties
	Public Const TRANSPARENT As Short = 0
	Public Const OPAQUE As Short = 1
	
	Public Const OFN_READONLY As Integer = 1
	
	''' <summary>
	''' The value the common dialog control reports when the user cancels.
	''' </summary>
	Public Const CDERR_CANCEL As Short = 32755
	
	'Form Area AlignText and Directionality
	Public Const NONE As Short = 0
	Public Const LEFT_TO_RIGHT As Short = 1
	Public Const RIGHT_TO_LEFT As Short = 2
	'Color Constants
	Public Const RED As Integer = &HFF
	''' <summary>
	''' Color values use the VB byte order with red in the low byte and blue in the high byte, so
	''' &amp;HFF is full red, &amp;H8000 is half-intensity green and &amp;H800000 is half-intensity
	''' blue.
	''' </summary>
	Public Const GREEN As Integer = &H8000
	Public Const BLUE As Integer = &H800000
	Public Const LIGHTBLUE As Integer = &HFF8080
	Public Const DARKORANGE As Integer = &H40C0
	Public Const ORANGE As Integer = &H80FF
	Public Const YELLOW As Integer = &HC0C0
	Public Const GRAY As Integer = &H808080
	Public Const LIGHTGRAY As Integer = &HC0C0C0
	'Button colors
	Public Const ABUTTON As Integer = &H80
	''' <summary>
	''' Has the same value as BLUE. The three ...LIGHT constants are paler shades used for the lit
	''' state of each button color.
	''' </summary>
	Public Const BBUTTON As Integer = &H800000
	Public Const CBUTTON As Integer = &H0
	Public Const ABUTTONLIGHT As Integer = &HC0C0FF
	Public Const BBUTTONLIGHT As Integer = &HFFC0C0
	Public Const CBUTTONLIGHT As Integer = &HC0C0C0
	Public Const BUTTONDN As Integer = &HA8FFE2
	'Organization Flags
	Public Const NO As Short = 0
	''' <summary>
	''' ALLLEVEL, ONELEVEL and NOLEVEL are separate bits, so PNSUB = 1 Or 2 Or 4 = 7 and is set in
	''' every one of them.
	''' </summary>
	Public Const ALLLEVEL As Short = 1
	Public Const ONELEVEL As Short = 2
	Public Const NOLEVEL As Short = 4
	Public Const PNSUB As Short = ALLLEVEL Or ONELEVEL Or NOLEVEL
	
	''' <summary>
	''' TWOLEVEL = 8 is the next free bit, outside PNSUB, so a test against PNSUB never catches it.
	''' </summary>
	Public Const TWOLEVEL As Short = 8
	' The same ECO types under the names frmECO.12.vb uses
	Public Const EFFECTONLY As Short = ALLLEVEL
	Public Const SUBONLY As Short = ONELEVEL
	Public Const AUTOSUB As Short = PNSUB
	Public Const AUTOBOM As Short = TWOLEVEL
	''' <summary>
	''' Gives the name vbRed the same value as RED (&amp;HFF).
	''' </summary>
	Public Const vbRed As Integer = RED
	
	' Constant for Workflow progress
	Public Const WFLNEW As Boolean = False
	Public Const WFLAPP As Boolean = True
	''' <summary>
	''' These match the standard Win32 MessageBox values: MB_YESNO is 4, a Yes answer returns 6 and
	''' No returns 7, and the question and exclamation icons are 32 and 48.
	''' </summary>
	Public Const MB_YESNO As Short = &H4
	Public Const IDYES As Short = 6
	Public Const IDNO As Short = 7
	'Constants for targetfileopen
	Public Const NOHOLD As Boolean = False
	''' <summary>
	''' HOLD and NOHOLD are only readable names for True and False when they are passed as a Boolean
	''' argument.
	''' </summary>
	Public Const HOLD As Boolean = True
	Public Const MB_ICONQUESTION As Short = 32
	Public Const MB_ICONEXCLAMATION As Short = 48
	
	'Data folder paths
	Public Const BOMPath As String = "boms\"
	''' <summary>
	''' Relative folder paths, each ending in a backslash so that a file name or pattern can be
	''' appended directly. Several are nested: HelpPath lies under ConfigCurrentPath, which lies
	''' under ConfigPath, and PasswordPath is the same folder as ConfigPath.
	''' </summary>
	Public Const PartsPath As String = "parts\"
	Public Const WatchPath As String = "parts\watches\"
	Public Const ConfigPath As String = "CONFIG\"
	Public Const PasswordPath As String = "CONFIG\"
	Public Const ConfigCurrentPath As String = "CONFIG\NVCURRENT\"
	Public Const HelpPath As String = "CONFIG\NVCURRENT\help\"
	Public Const ConfigHistoryPath As String = "CONFIG\NVHISTORY\"
	Public Const LogPath As String = "CONFIG\logs\"
	Public Const AssignPath As String = "CONFIG\Assignments\"
	Public Const CompliancePath As String = "parts\Compliances\"
	Public Const TempPath As String = "nvtemp\"
	Public Const TrialDataPath As String = "PDMTRIALDATA\"
	Public Const ECOPath As String = "ECO\"
	Public Const ECRPath As String = "ECR\"
	Public Const ECOApprovalPath As String = "ECO\APRVLS\"
	Public Const OrderPath As String = "Orders\"
	Public Const OrderHistoryPath As String = "Orders\HISTORY\"
	Public Const ProdConfigPath As String = "Prodcfgs\"
	Public Const ShiplogPath As String = "Shiplog\"
	Public Const SchedulePath As String = "Prodsked\"
	Public Const ScheduleHistoryPath As String = "Prodsked\HISTORY\"
	Public Const TrackPath As String = "Tracking\"
	Public Const UpgradePath As String = "Tracking\Upgrades\"
	Public Const FailAnalPath As String = "Tracking\FA\"
	Public Const SupplyPath As String = "Suppliers\"
	Public Const SupplyDocPath As String = "Suppliers\Docs\"
	Public Const PNSupplyPath As String = "parts\Supply\"
	Public Const PNSupplyDocPath As String = "parts\Supply\Docs\"
	Public Const PNCustAttribPath As String = "parts\Custom\"
	Public Const PNDatasheetPath As String = "parts\Datasheets\"
	Public Const ExportPathGeneric As String = "ImpExp\"
	
	'Data file extensions
	Public Const AssignPattern As String = ".DAT"
	''' <summary>
	''' Many kinds of file share ".DAT", and PartNotePattern and OldNotifPattern are both ".NOT", so
	''' an extension alone does not tell the file kinds apart; the folder does.
	''' </summary>
	Public Const CompliancePattern As String = ".DAT"
	Public Const BOMPattern As String = ".BOM"
	Public Const ECOPattern As String = ".ECO"
	Public Const ECRPattern As String = ".DAT"
	Public Const CategoryPattern As String = ".TXT"
	Public Const ECOApprovalPattern As String = ".APR"
	Public Const GeneralTextPattern As String = ".TXT"
	Public Const LogPattern As String = ".DAT"
	Public Const OldNotifPattern As String = ".NOT"
	Public Const NotifPattern As String = ".DAT"
	Public Const OrderPattern As String = ".ORD"
	Public Const PartGuidePattern As String = ".GDE"
	Public Const PartNotePattern As String = ".NOT"
	Public Const PartsPattern As String = ".DAT"
	Public Const ProjectPattern As String = ".DOC"
	Public Const SchedulePattern As String = ".DAT"
	Public Const StatusPattern As String = ".DAT"
	Public Const UpgradePattern As String = ".TXT"
	Public Const WatchPattern As String = ".WCH"
	Public Const LoginPattern As String = ".DAT"
	Public Const SupplyPattern As String = ".DAT"
	Public Const PNSupplyPattern As String = ".DAT"
	Public Const PNCustAttribPattern As String = ".DAT"
	
	Public EXTDATA As Boolean
	Public WORK_MGR As Boolean
	Public SALES_ENTRY As Boolean
	Public BACKLOG_VIEW As Boolean
	Public SHIP_LOG As Boolean
	Public RMA_ACCESS As Boolean
	Public PRODCONFIG_VIEW As Boolean

    Public VersionText As String
    Public OKtoResize As Boolean



	
    'Setting variables for external SEG and proc programs
    Public curprocess As Process
    ''' <summary>
    ''' These fields describe the one external process currently being tracked: its Process object,
    ''' key, index, application slot, mode and executable, plus the id, handle, name and window
    ''' title further down. Each new launch replaces them.
    ''' </summary>
    Public curprockey As String
    Public curprocindex As Integer
    Public curprocapp As Integer
    Public curprocmode As Boolean
    Public curprocexe As String
    Public curlabcost As String
    Public currentlyapproved As Boolean, currentaprvlfile As String
    Public currentapproval As Integer
    Public CurrentAprGrp, CurrentAprCode As String, currentapprover As String
    Public SetLanguage As String
    Public Ref1ButtonTitle As String
    Public Ref2ButtonTitle As String
    Public CmpnyECOrefname As String
    Public CmpnyECOname As String
    Public UserCredentials As String
    Public WorkstationCredentials As String
    Public ShowPartsIcons As Boolean
    Public AllowRevZero As Boolean
    Public AllowAllPNExports As Boolean
    Public StdPrfxSepChar As String
    Public StdRevSepChar As String


	
	Public CalledfromECOxfer As Boolean
	
	Public expandaction As Boolean
	Public UpdateRegFlag As Boolean
	
	Public TreeView1flag As Boolean
	Public treeinitflag As Boolean
	
	Public TrialEndDate As String
	
	'make this parameter available to any app
	Public debugmode As Boolean
	
	Public EmailServer As String
	Public EmailPort As Integer
	Public EmailSSL As Boolean
	Public EmailUser As String
	Public EmailPass As String
	Public EmailDomain As String
	Public DefaultEmailFrom As String
	Public EmailAlwaysfromDefault As Boolean
	
	Public EmailEnabled As Boolean
	
	Public EmailBodyText As String
	
	'Set REV code loading initiator to prevent looping on docchange event
	Public LoadingRevs As Boolean
	
	Public MatCostTotal As Double
	Public LabCostTotal As Double
	
	
	Public NewECOinProgress As Boolean
	
	
	Public CurrentImportKey As String
	Public CurrentProdTree As String
	Public CurrentDocTree As String
	Public IncludeRev As Boolean
	Public AllowManrev As Boolean
	Public AllowAllPMgr As Boolean
	Public AllowAllBMgr As Boolean
	Public AllowAllBOMExports As Boolean
	Public AlwaysOpenWithExcel As Boolean
	Public ChkDupRefs As Boolean
	Public ChkRefCount As Boolean
	Public AlwaysSortBOM As Boolean
	Public BOMqtyFormat As String
	Public ExportSepRev As Boolean
	Public frmAssPN As String
	Public CurECOtype As String
	Public NoAssNoEdit As Boolean
	Public AutoAssign As Boolean
	Public ShowTreeStatColors As Boolean
	Public AssWindowFunction As String
	Public launchbomcaption As String
	Public LastExportPath As String
	Public LastImportPath As String
	
	Public HelpID As String
	
    Public FeatureSet As Short, systype As Short, isElevated As Boolean
	
	''' <summary>
	''' Unlike the constants above, the part-number prefix settings are fields, so their values are
	''' set while the program runs.
	''' </summary>
	Public minpnlen As Integer
	Public prfxsepform As String
	Public prfxlen As Integer
	Public prfxcharlen As Integer
	
	''' <summary>
	''' The revision format and its boundary values are likewise fields set at run time rather than
	''' constants.
	''' </summary>
	Public revrel As String
	Public revcharlen As Integer
	Public revsepform As String
	Public revform As String
	Public relrevform As String
	Public nonrelrevform As String
	Public initrelrev As String
	Public beginningrev As String
	Public endnonrelrev As String
	Public endrelrev As String
	Public revnaught As String
	Public dontloadforms As Boolean
	
	Public ECRarchive As String
	
	Public SuccessSound As String
	Public ErrorSound As String
	Public RevHistory As String
	
	Public newdocext As Short
	Public NotifSortVal As String
	
	Public max_editors As Integer
	
	Public CmpnyNm As String
	Public CompAdmin As String
	Public EngGuideline As String
	Public EngGuideline2 As String
	Public IntlDateFormat As String
	
    Public computername As String
    Public compusername As String
	Public CompAuth As String
	
	Public Loginpic As String
	Public LoginpicDefault As Image
	Public PDMpic As String
	Public PDMpic2 As String
	
	Public topprefix As String
	Public assyprefix As String
	Public hardwareprefix As String
	Public metalprefix As String
	Public OptPrefixA As String
	Public OptPrefixB As String
	Public OptPrefixC As String
	Public ECOaprv1 As String
	Public ECOaprv2 As String
	Public ECOaprv3 As String
	Public ECOaprv4 As String
	Public ECOaprv5 As String
	Public currentECR As String
	
	Public ECOaprv1req As Short
	Public ECOaprv2req As Short
	Public ECOaprv3req As Short
	Public ECOaprv4req As Short
	Public ECOaprv5req As Short
	Public ECOSecAuthReq As Short
	Public ECOAutoGenRefs As Short
	Public ECOShowLatest As Short
	Public ECOReqImpDate As Short
	Public ECOReqECR As Short
	Public ECOSeqSign As Short
	
	Public currentstatus As String
	Public currentstatby As String
	Public currentsourcecode As String
	Public currentuom As String
	''' <summary>
	''' Holds a whole number; the frame it selects is not named here.
	''' </summary>
	Public setconfigframe As Integer
	
    Public trialmode As Boolean, editable As Boolean
	Public numbuttons As Integer
    Public SourceDoc As String, SourceIndex As Short

	Public ChangeShipDates As Boolean
	Public ReadyToEnterItem As Boolean
	Public ScheduleLockout As Boolean
	Public CommandMsg As String
	Public SourceDrive As String
	
	Public newkey As String
	Public oldkey As String
	Public opeco As Boolean
	Public previouscurrentkey, newdocinstat, newdocoutstat, newdocfilepath As String
	Public newdocindex As Integer
	Public newdocappid As Integer
	
	Public PDMHeight As Integer
	Public PDMWidth As Integer
	Public PDMTop As Integer
	Public PDMLeft As Integer
	Public InUseTop As Integer
	Public InUseLeft As Integer
	
	Public DOCHeight As Integer
	Public DOCWidth As Integer
	Public DOCTop As Integer
	Public DOCLeft As Integer
	Public DOCCenter As Integer
	Public DOCPNCenter As Integer
	
	Public DOCcol0 As Integer
	Public DOCcol1 As Integer
	Public DOCcol2 As Integer
	Public DOCcol3 As Integer
	Public DOCPcol0 As Integer
	Public DOCXcol0 As Integer
	
	Public PartPcol0 As Integer
	Public PartXcol0 As Integer
	
	Public BOMHeight As Integer
	Public BOMWidth As Integer
	Public BOMTop As Integer
	Public BOMLeft As Integer
	Public BOMCenter As Integer
	
	Public BOMcol0 As Integer
	Public BOMcol1 As Integer
	Public BOMcol2 As Integer
	Public BOMcol3 As Integer
	Public BOMPcol0 As Integer
	Public BOMXcol0 As Integer
	
	Public ECRcol0 As Integer
	Public ECRcol1 As Integer
	Public ECRcol2 As Integer
	
	Public WHRcol0 As Integer
	Public PFXcol0 As Integer
	Public PDMNcol0 As Integer
	Public PDMNcol1 As Integer
	Public PDMNcol2 As Integer
	Public PDMNcol3 As Integer
	Public PDMNcol4 As Integer
	
	Public PARTHeight As Integer
	Public PARTWidth As Integer
	Public PARTTop As Integer
	Public PARTLeft As Integer
	Public PARTFrame As Integer
	
	Public WRKHeight As Integer
	Public WRKWidth As Integer
	Public WRKTop As Integer
	Public WRKLeft As Integer
	
	Public MyECOHeight As Integer
	Public MyECOWidth As Integer
	Public MyECOTop As Integer
	Public MyECOLeft As Integer

    Public ECRHeight As Integer
    Public ECRWidth As Integer
    Public ECRTop As Integer
    Public ECRLeft As Integer

	
	Public ECOrespHeight As Integer
	Public ECOrespWidth As Integer
	Public ECOrespTop As Integer
	Public ECOrespLeft As Integer
	
	
	
	Public currentorgnodeparent As String
	Public currentnodetext As String
	Public currentnodekey As String
	Public currentnodeparent As String
	
	Public OpenMainBom As String
	Public OpenMainKey As String
	Public OpenBOMKey As String
	Public OpenBomDescription As String
	Public OpenMainDescription As String
	Public CurrentOrg As String
	Public CurrentCategory As String
	Public CurrentKey As String
	Public CurrentPartKey As String
	Public CurrentBOMKey As String
	Public CurrentBOMDesc As String
	Public CurrentDescription As String
	Public CurrentPartDescription As String
	Public WatchKey As String
	Public TitleText As String
	Public WhereKey As String
	Public WhereKey2 As String
	Public WhereQty As Integer
	Public DBName As String
	Public LocalDataPath As String
	Public LocalAppPath As String
	Public NewECO As Boolean
	Public ECOType As Short
	Public RootECO As String
	
	Public ECOeditMode As Boolean
	
	Public NewDescription As String
    Public ReadyToRecInitKeystroke As Boolean
	
	Public NewDisposition As String
	Public EditBOM As String
	
	'Declares used in dialog boxs
	Public UserFullName As String
	Public UserDept As String
	
	Public UserEmail As String
	Public ECOApprover As String
	Public ShowFinalAssy As Short
	Public tempkey As String
	Public TempDesc As String
	Public AutotestFile As String
	Public AutotestFileDesc As String
	Public ConfigFile As String
	Public ConfigfileDesc As String
	Public PrevLogItem As String
	Public RMA As String
	Public NewRMAFlag As Boolean
	Public RMAIndex As Short
	Public TrackDB As String
	Public RMASearch As String
	Public RMAAction As String
	Public NewUnitSearch As String
	Public NoLink As Boolean
	
	Public copysoftware As String
	Public copysoftpath As String
	
	Public searchinprogress As Boolean
	Public DirBrowsePath As String
	Public ShowNOLEVELECO As Boolean
	Public ShowObsoleteECO As Boolean
	Public ShowActiveECO As Boolean
	Public ShowInactiveECO As Boolean
	Public DefaultStatus As String
	
	Public CurMouseX As Single
	Public CurMouseY As Single
	
	Public CurMPLdate As String
	Public MPLOK As Boolean
	
    Public ViewOnlyMidText As String
    Public ViewOnlyMidColor As Integer

    Public curprocid As Integer
    Public curprochandle As IntPtr
    Public curprocname As String
    Public curprocwintitle As String

    Public AdminAccount As String, AdminPass As String

    Public tooltipindex As Integer
    ''key Identifier for parts to be exported for choosing desired segment
    Public NeedToExportPNData As Boolean
    Public targetextension As String

    Public buttonlit As Boolean
    Public BOMOpen As Short


    ''' <summary>
    ''' The document-button table indexed as (button 0 to 21, application 0 to 2, field 0 to 22),
    ''' with the field index given by BUT_TYPE through CHKIO. Every element starts out as Nothing,
    ''' not "".
    ''' </summary>
    Public doc(21, 2, 22) As String
    ''' <summary>
    ''' One ArrayList slot per button and application. Each slot is Nothing until an ArrayList is
    ''' assigned to it, so code must create one before calling Add.
    ''' </summary>
    Public docbyref(21, 2) As ArrayList
	Public byrefpathfile(21, 2) As String
    ''' <summary>
    ''' Puts a CR/LF pair and an HTML break together, so the same text breaks lines whether it is
    ''' shown as plain text or as HTML.
    ''' </summary>
    Public Enewline As String = vbCrLf & "<br />"

    'One-byte directional characters
    Public CR As String = Chr(13)
    ''' <summary>
    ''' Single control characters built with Chr: carriage return 13, line feed 10, tab 9, backspace
    ''' 8 and the double quote 34.
    ''' </summary>
    Public LF As String = Chr(10)
    Public TB As String = Chr(9)
    Public BS As String = Chr(8)
    Public QT As String = Chr(34)

    ''' <summary>
    ''' Has to be declared after CR and LF, because module field initializers run in order and these
    ''' two must already hold their characters.
    ''' </summary>
    Public CRLF As String = CR & LF

    ''' <summary>
    ''' Fixed lists with bounds 0 to 20, giving 21 slots each. PriorityClass and EffectOfChange have
    ''' bounds 0 to 7, giving 8 slots.
    ''' </summary>
    Public statlist(20) As String
    Public statcolor(20) As String
    Public SrcCodeList(20) As String
    Public CompCodeList(20) As String
    Public PriorityClass(7) As String
    Public EffectOfChange(7) As String
    Public ecodoc(20) As Boolean
    Public docexists(20) As Boolean
    Public doccaption(20) As String
    Public docisfolder(20) As Boolean
    Public docfilepath(20) As String

    ''' <summary>
    ''' Makes the combo box list the same items, in the same order, as the list box.
    ''' </summary>
    Public Sub CopyListtoCombo(ByRef inlist As ListBox, ByRef incmb As ComboBox)
        On Error Resume Next
        Dim li As Integer
        ' Clearing first means repeated calls replace the combo's contents rather than adding
        ' duplicate entries.
        incmb.Items.Clear()
        For li = 0 To inlist.Items.Count - 1
            incmb.Items.Add(inlist.Items(li))
        Next li

    End Sub

    ''' <summary>
    ''' Writes a fixed seven-line heading: title, company name, date, time, build quantity or a
    ''' blank line, the data line, then a blank line. Any earlier contents of the list box are
    ''' cleared first.
    ''' </summary>
    Public Sub AddReportHeading(ByRef title As String, ByRef outlist As ListBox, ByRef datalist As String, ByRef bldqty As Integer)
        On Error Resume Next
        outlist.Items.Clear()
        outlist.Items.Add(title)
        outlist.Items.Add(CmpnyNm)
        outlist.Items.Add("Date: " & Today)
        outlist.Items.Add("Time: " & TimeOfDay)
        ' For a quantity of 25, Str gives " 25", with a leading space reserved for the sign, and
        ' Trim removes that space, producing "Build Qty: 25". A zero or negative quantity writes a
        ' single space instead, so the heading keeps seven lines and the report body always begins
        ' at item 7.
        If bldqty > 0 Then
            outlist.Items.Add("Build Qty: " & Trim(Str(bldqty)))
        Else
            outlist.Items.Add(" ")
        End If
        outlist.Items.Add(datalist)
        outlist.Items.Add(" ")

    End Sub

    ''' <summary>
    ''' The worksheet is late-bound through Object, so its Range calls are resolved only at run
    ''' time. The title, company, date and time go in A1 to A4, the build quantity goes in A5, and
    ''' the column titles go across row 6.
    ''' </summary>
    Public Sub AddExcelReportHeading(ByRef title As String, ByRef coltitles As String, ByRef bldqty As Integer, ByVal culturedate As String, ByVal culturetime As String, ByVal ws As Object)
        On Error Resume Next
        Dim li As Integer
        Dim ColTitleStr As String = coltitles
        ws.Range("A1").Value = title
        ws.Range("A2").Value = CmpnyNm
        ws.Range("A3").Value = "Date: " & culturedate
        ws.Range("A4").Value = "Time: " & culturetime

        ' Unlike the list-box version, nothing is written to A5 when the quantity is zero or less.
        If bldqty > 0 Then
            ws.Range("A5").Value = "Build Qty: " & Trim(Str(bldqty))
        End If
        ' li counts the titles already written. Chr(li + 65) turns 0 into "A", 1 into "B" and 2
        ' into "C", so each tab-separated title lands one column to the right, in A6, B6, C6 and
        ' so on.
        li = 0
        Do While ColTitleStr <> ""
            ' While a tab is still present, only the part GetLeftOf returns is written to this
            ' cell; once no tab remains, the whole remaining text is the last title.
            If InStr(ColTitleStr, TB) > 0 Then
                ws.Range(Chr(li + 65) & "6").Value = GetLeftOf(ColTitleStr, TB)
            Else
                ws.Range(Chr(li + 65) & "6").Value = ColTitleStr
            End If
            ' The loop ends only when GetRightOf leaves ColTitleStr empty, so this call must
            ' shorten the string on every pass.
            ColTitleStr = GetRightOf(ColTitleStr, TB)
            li = li + 1
        Loop
    End Sub

    ''' <summary>
    ''' Stores the message and color in the shared ViewOnlyMidText and ViewOnlyMidColor fields and
    ''' then opens frmViewOnlyMid. The fields are set before the dialog opens because the call
    ''' passes it no arguments.
    ''' </summary>
    Public Sub AlertMode(ByRef intext As String, ByRef incolor As Integer)
        On Error Resume Next
        ViewOnlyMidText = intext
        ViewOnlyMidColor = incolor
        ' ShowDialog is modal, so this method returns only after the alert form has closed;
        ' DoEvents then lets pending window messages such as repaints run.
        frmViewOnlyMid.ShowDialog()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Turns stored text back into display text: each "||" becomes a CR/LF pair and each "~"
    ''' becomes a tab. For example, "A||B~C" becomes "A", CR/LF, "B", tab, "C".
    ''' </summary>
    Public Function AntiBufferText(ByRef intext As String) As String
        On Error Resume Next
        Dim i As Integer
        AntiBufferText = ""

        ' An empty string returns "".
        If Len(intext) < 1 Then
            Exit Function
        End If

        ' Both replacements keep the text the same length, since two characters become the
        ' two-character vbCrLf and one becomes one tab. That keeps the loop bound and each later
        ' position i pointing at the same text. The inserted CR, LF and tab are never matched
        ' again.
        For i = 1 To Len(intext)
            ' A run of three bars, "|||", becomes a CR/LF followed by one remaining "|", because
            ' the match starts at the leftmost pair.
            If Mid(intext, i, 2) = "||" Then
                intext = Left(intext, i - 1) & vbCrLf & Mid(intext, i + 2, Len(intext) - i - 1)
            ElseIf Mid(intext, i, 1) = "~" Then
                intext = Left(intext, i - 1) & vbTab & Mid(intext, i + 1, Len(intext) - i)
            End If
        Next

        ' Because intext is passed ByRef, the caller's variable also ends up holding the converted
        ' text.
        AntiBufferText = intext
    End Function
End Module
