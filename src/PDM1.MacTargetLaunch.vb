Imports System.Net.NetworkInformation
Partial Module PDM1

    'Field names of the doc array used by name
    Public Enum e_doc
        dname = APP_LABEL
    End Enum

    ''' <summary>
    ''' The address of this workstation's network adapter as 12 upper-case hex digits, in the form
    ''' CheckMacIdents compares (an Ethernet adapter), or "" when there is none. The licence is bound
    ''' to it, so the pick must not change between runs: a burnt-in (universally administered)
    ''' address comes first, then an adapter that is up, then the lowest adapter name. Virtual
    ''' adapters with random addresses are locally administered and so lose to a real one.
    ''' </summary>
    Public Function GetMACs_AdaptInfo() As String
        On Error Resume Next
        Dim nic As NetworkInterface
        Dim tmac As String
        Dim tkey As String
        Dim bestkey As String = ""
        GetMACs_AdaptInfo = ""
        For Each nic In NetworkInterface.GetAllNetworkInterfaces
            If nic.NetworkInterfaceType = NetworkInterfaceType.Ethernet Then
                tmac = Trim(String.Format("{0}", nic.GetPhysicalAddress))
                If Len(tmac) = 12 And tmac <> "000000000000" Then
                    If (nic.GetPhysicalAddress.GetAddressBytes(0) And 2) = 0 Then
                        tkey = "0" & nic.Name
                    ElseIf nic.OperationalStatus = OperationalStatus.Up Then
                        tkey = "1" & nic.Name
                    Else
                        tkey = "2" & nic.Name
                    End If
                    If bestkey = "" Or String.CompareOrdinal(tkey, bestkey) < 0 Then
                        bestkey = tkey
                        GetMACs_AdaptInfo = tmac
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' The full database path of the existing document of type Index, application appid, for key,
    ''' found by the same lookup as scandoc; a folder type gives the folder ending in "\". Sets
    ''' targetextension to the file's extension ("" for a folder). Returns "" when no document
    ''' exists. The scandoc results for Index are left as they were.
    ''' </summary>
    Public Function getanytarget(ByVal Index As Integer, ByVal appid As Integer, ByVal key As String) As String
        On Error Resume Next
        Dim texists As Boolean = docexists(Index)
        Dim tcaption As String = doccaption(Index)
        Dim tfolder As Boolean = docisfolder(Index)
        Dim tpath As String = docfilepath(Index)
        Dim tbyref As String = byrefpathfile(Index, appid)

        getanytarget = ""
        targetextension = ""
        If scandoc(Index, appid, key) Then
            getanytarget = docfilepath(Index)
            If docisfolder(Index) Then
                If Right(getanytarget, 1) <> "\" Then getanytarget = getanytarget & "\"
            Else
                targetextension = GetFileExtension(getanytarget)
            End If
        End If

        docexists(Index) = texists
        doccaption(Index) = tcaption
        docisfolder(Index) = tfolder
        docfilepath(Index) = tpath
        byrefpathfile(Index, appid) = tbyref
    End Function

    ''' <summary>
    ''' Opens the document of type Index, application appid, for key ("DEF" is the default template)
    ''' in that application's editor, or in its viewer when viewonly is set and one is named. With no
    ''' program named the file goes to the program associated with it. secondary is True for the
    ''' secondary application (appid 1).
    ''' </summary>
    Public Sub launchapp(ByVal Index As Integer, ByVal key As String, ByVal appid As Integer, ByVal viewonly As Boolean, ByVal secondary As Boolean)
        On Error Resume Next
        Dim target As String
        Dim exec As String

        target = getanytarget(Index, appid, key)
        If target = "" Then
            MsgBox("Can't find '" & doc(Index, appid, APP_LABEL) & "' document for '" & key & "'.")
            Exit Sub
        End If

        exec = doc(Index, appid, DOC_EXEC)
        If viewonly And doc(Index, appid, DOC_VIEW) <> "" Then exec = doc(Index, appid, DOC_VIEW)

        If exec = "" Then
            LaunchFile(target)
        ElseIf Not launchexec(exec, target, "") Then
            MsgBox("Can't run: '" & exec & "' for '" & target & "'.")
        End If
    End Sub

End Module
