' Connects to a running AutoCAD or BricsCAD through late-bound COM and configures it for JalvoDor
' modules. ConfigModule builds a versioned .cfg file name, CfgFileInfo parses that file's
' key=value lines, and doConfigInAcad then calls addAcadSupportPath and addMenue or removeMenu
' with entries resolved against the cfg folder. getAcadReleaseInfo supplies the major and minor
' version strings that such file names are built from, while InitPreferences and
' addAcadTrustedPath add search and trusted paths on their own. AutoCAD objects are passed as
' Object, so members resolve at run time and failures arrive as exceptions that many functions
' turn into a False or Nothing result.
Option Explicit On
Option Infer On

Imports TORTERIO.TORTERIOTools

Friend Class JalvoDor_GlobalLibFunctions

    Friend Shared Function getAcadApplication(ByRef AcadProcess As Process, ByVal ActiveXName As String, ByVal OutputErrMsg As Boolean) As Object
        getAcadApplication = Nothing
        Try
            ' GetObject with an omitted path attaches to an already running instance registered
            ' under the ProgID and throws if none runs, so this returns Nothing rather than
            ' starting the program.
            Dim AcadApp As Object = GetObject(, ActiveXName)
            If Not AcadApp Is Nothing Then getAcadApplication = AcadApp
        Catch ex As Exception
            If OutputErrMsg Then MsgBox("Could not connect to AutoCAD/BricsCAD (" & ActiveXName & ")," & vbCrLf & ex.Message)
        End Try
    End Function
    Friend Shared Function getAcadReleaseInfo(ByRef AcadProcess As Process, ByRef RetAcadVersionMajor As String, ByRef RetAcadVersionMinor As String, ByVal ignoreCriticalMessages As Boolean) As Boolean
        getAcadReleaseInfo = False
        Try
            ' The version is read only when exactly one "acad" process exists and it is the one
            ' passed in, because GetObject attaches to whichever registered instance it finds.
            If Not AcadProcess Is Nothing AndAlso Not AcadProcess.HasExited AndAlso Process.GetProcessesByName("acad").GetUpperBound(0) = 0 AndAlso AcadProcess.Id = Process.GetProcessesByName("acad")(0).Id Then
                Dim Ver As String = GetObject(, "AutoCAD.Application").version.ToString
                Dim vL() As String
                Dim VStrg As String = ""
                ' Keeps the leading run of digits and dots, so a version text such as "18.2s (x)"
                ' yields "18.2".
                For Each c As Char In Ver.ToCharArray
                    If "0123456789.".Contains(c) Then
                        VStrg &= c
                    Else
                        Exit For
                    End If
                Next
                vL = Split(VStrg, ".")
                RetAcadVersionMajor = vL(0)
                ' The minor part is zero-padded, so "18.2" gives major "18" and minor "02"; a
                ' version without a dot makes vL(1) throw, which ends in the Catch and returns
                ' False.
                RetAcadVersionMinor = Format(CInt(vL(1)), "00")

                getAcadReleaseInfo = True
            End If
        Catch ex As Exception
            ' The flag only lowers the logged severity from Critical to Warning; the function
            ' still returns False either way.
            If ignoreCriticalMessages Then
                TORTERIOMessaging.MessageAdd("Error accessing AutoCAD/BricsCAD via ActiveX, please (re)start AutoCAD/BricsCAD and/or JalvoDor", "JalvoDor_GlobalLibFunctions.getAcadReleaseInfo", ex, TORTERIOMessaging.MsgTypes.Warning, False, Nothing)
            Else
                TORTERIOMessaging.MessageAdd("Error accessing AutoCAD/BricsCAD via ActiveX, please (re)start AutoCAD/BricsCAD and/or JalvoDor", "JalvoDor_GlobalLibFunctions.getAcadReleaseInfo", ex, TORTERIOMessaging.MsgTypes.Critical, False, Nothing)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Holds the settings read from one JalvoDor cfg file, with the folder that relative entries in
    ''' it are resolved against; isOK tells whether the file named an application.
    ''' </summary>
    Friend Class CfgFileInfo
        Private pIsOK As Boolean = False
        Private pCfgDirName As String = ""
        Private pAcadVersion As String = ""

        Private pAppName As String = ""
        Private pAppDescription As String = ""
        Private pMenuload() As String = New String() {}
        Private pSupportPathAdd() As String = New String() {}


        Friend Sub New(ByVal CfgFullFileName As String)
            Try
                If CfgFullFileName IsNot Nothing AndAlso My.Computer.FileSystem.FileExists(CfgFullFileName) Then
                    ' Keeps the trailing backslash, so later CombinePath calls get the folder of
                    ' the cfg file.
                    pCfgDirName = Left(CfgFullFileName, CfgFullFileName.LastIndexOf("\"c) + 1)
                    ' With "_x64", "...\JalvoDor_18_02_x64.cfg" gives "18_02".
                    pAcadVersion = Right(CfgFullFileName.ToUpper.Replace("_X64", "").Replace(".CFG", ""), 5)

                    Dim cfg As String = My.Computer.FileSystem.ReadAllText(CfgFullFileName)
                    ' Only CR+LF separates lines here, so a file using bare LF is read as one
                    ' single line.
                    Dim cfgArr() As String = Split(cfg, vbCrLf)

                    For Each cfgLine As String In cfgArr
                        If cfgLine.Length > 0 AndAlso Not cfgLine.StartsWith("#") AndAlso Not cfgLine.StartsWith("'") Then
                            ' Only the text between the first and second "=" becomes the value, so
                            ' any later "=" in a line cuts the value short.
                            Dim KeyValuePair() As String = cfgLine.Split("="c)
                            If KeyValuePair.GetUpperBound(0) >= 1 AndAlso KeyValuePair(0).Trim.Length > 0 Then
                                ' Keys are upper-cased but not trimmed, so "APPNAME = x" does not
                                ' match while "AppName= x" does; a repeated key overwrites the
                                ' earlier value.
                                Select Case KeyValuePair(0).ToUpper
                                    Case "APPNAME"
                                        pAppName = KeyValuePair(1).Trim
                                        ' The file counts as usable only with a non-empty APPNAME;
                                        ' an exception during reading is swallowed and leaves
                                        ' whatever was parsed up to that point.
                                        pIsOK = pAppName.Length > 0
                                    Case "APPDESCRIPTION"
                                        pAppDescription = KeyValuePair(1).Trim
                                    Case "MENULOAD"
                                        pMenuload = KeyValuePair(1).Trim.Split(";"c)
                                    Case "SUPPORTPATHADD"
                                        pSupportPathAdd = KeyValuePair(1).Trim.Split(";"c)
                                End Select
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
        End Sub

        Friend ReadOnly Property isOK As Boolean
            Get
                Return pIsOK
            End Get
        End Property
        ''' <summary>
        ''' Adds support paths only when activating, then loads or unloads each listed menu; RetStr
        ''' collects one line per failure, and the first failure stops the remaining work.
        ''' </summary>
        Friend Function doConfigInAcad(ByRef AcadApp As Object, ByVal Activate As Boolean, ByRef RetStr As String) As Boolean
            doConfigInAcad = False
            Dim lRetStr As String = ""
            Dim isOK As Boolean = True

            If isOK Then
                If Activate Then
                    If Not pSupportPathAdd Is Nothing AndAlso pSupportPathAdd.GetUpperBound(0) >= 0 Then
                        For Each pathAdd As String In pSupportPathAdd
                            If pathAdd.Trim.Length > 0 Then
                                Dim SupportPath As String = My.Computer.FileSystem.CombinePath(pCfgDirName, pathAdd)
                                ' A support folder that does not exist is skipped without counting
                                ' as an error; only a failed addAcadSupportPath stops the loop.
                                If My.Computer.FileSystem.DirectoryExists(SupportPath) AndAlso Not addAcadSupportPath(AcadApp, SupportPath) Then
                                    lRetStr &= "Error setting support-path" & vbCrLf
                                    isOK = False
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            If isOK Then
                If Not pMenuload Is Nothing AndAlso pMenuload.GetUpperBound(0) >= 0 Then
                    For Each Menu As String In pMenuload
                        ' Menu entries whose file is missing under the cfg folder are skipped
                        ' silently.
                        If Menu.Trim.Length > 0 AndAlso My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(pCfgDirName, Menu)) Then
                            Dim MenuFullName As String = My.Computer.FileSystem.CombinePath(pCfgDirName, Menu)
                            If Activate Then
                                If Not addMenue(AcadApp, MenuFullName) Then
                                    lRetStr &= "Error loading menue '" & MenuFullName & "'" & vbCrLf
                                    isOK = False
                                End If
                            Else
                                If Not removeMenu(AcadApp, MenuFullName) Then
                                    lRetStr &= "Error loading menue '" & MenuFullName & "'" & vbCrLf
                                    isOK = False
                                End If
                            End If
                        End If
                        If Not isOK Then Exit For
                    Next
                End If
            End If
            RetStr = lRetStr
            Return isOK
        End Function
    End Class
    ''' <summary>
    ''' Appends Path to the support path unless it is already listed, and returns True whether it
    ''' was added or already present; False means no application or a COM error.
    ''' </summary>
    Friend Shared Function addAcadSupportPath(ByRef AcadApp As Object, ByVal Path As String) As Boolean
        addAcadSupportPath = False
        If AcadApp IsNot Nothing Then
            Dim aPth As String = Path
            ' -- remove trailing backslash
            If aPth.EndsWith("\") Then aPth = Left(aPth, aPth.Length - 1)

            Try
                ' Wrapping both sides in ";" matches whole entries, case-insensitively, with or
                ' without a trailing backslash: for "C:\A;C:\B\" and Path "C:\B", ";C:\A;C:\B\;"
                ' contains ";C:\B\;", so nothing is added.
                If (";" & AcadApp.Preferences.Files.SupportPath.ToUpper & ";").IndexOf(";" & aPth.ToUpper & ";") < 0 AndAlso (";" & AcadApp.Preferences.Files.SupportPath.ToUpper & ";").IndexOf(";" & aPth.ToUpper & "\;") < 0 Then
                    AcadApp.Preferences.Files.SupportPath = AcadApp.Preferences.Files.SupportPath & ";" & Path
                End If
                addAcadSupportPath = True
            Catch ex As Exception
            End Try
        End If
    End Function
    Friend Shared Function addAcadTrustedPath(ByRef AcadApp As Object, ByVal TORTERIOAcadAppsPath As String) As Boolean
        addAcadTrustedPath = False

        Dim aDoc As Object = Nothing
        If AcadApp IsNot Nothing Then
            Dim aPth As String = TORTERIOAcadAppsPath
            If Not aPth.EndsWith("\") Then
                aPth &= "\"
            End If
            ' The "..." suffix in TRUSTEDPATHS trusts the folder with its subfolders, so "C:\Apps"
            ' becomes "C:\Apps\...".
            aPth &= "..."

            ' The Catch leaves out the opening of the document and the reading of TRUSTEDPATHS, so
            ' their exceptions reach the caller; Finally closes the document in any case.
            aDoc = AcadApp.documents.add
            Dim TrustedPaths As String = Nothing

            Try
                ' TRUSTEDPATHS is read and written through a temporary new document, which is then
                ' closed without saving.
                TrustedPaths = aDoc.GetVariable("TRUSTEDPATHS")
                If (";" & TrustedPaths.ToUpper() & ";").IndexOf(";" & aPth.ToUpper() & ";") < 0 Then
                    aDoc.setvariable("TRUSTEDPATHS", TrustedPaths & ";" & aPth)
                End If
                addAcadTrustedPath = True
            Catch ex As Exception When TrustedPaths IsNot Nothing
            Finally
                If aDoc IsNot Nothing Then aDoc.close(False)
            End Try
        End If
    End Function
    ''' <summary>
    ''' Loads a menu file as a new menu group unless a group from the same file is already loaded,
    ''' which also counts as success.
    ''' </summary>
    Friend Shared Function addMenue(ByRef AcadApp As Object, ByVal MenuFullFileName As String) As Boolean
        addMenue = False
        Dim RenamedFullFile As String = ""
        Try

            Dim menuGroupFound As Boolean = False
            For Each mg In AcadApp.MenuGroups
                If mg.MenuFileName.ToUpper = MenuFullFileName.ToUpper Then
                    menuGroupFound = True
                    Exit For
                End If
            Next
            If Not menuGroupFound Then

                ' A .mnl file beside a .cuix is renamed aside for the duration of Load, so the
                ' load does not find it under its usual name.
                If MenuFullFileName.EndsWith(".cuix", StringComparison.OrdinalIgnoreCase) AndAlso My.Computer.FileSystem.FileExists(Replace(MenuFullFileName, ".cuix", ".mnl", Compare:=CompareMethod.Text)) Then ' is cui-Format
                    RenamedFullFile = Left(MenuFullFileName, MenuFullFileName.Length - 5) & ".mnl"
                    ' RenameFile takes a bare file name as its second argument; Mid starting after
                    ' the last backslash turns "C:\M\x.mnl" into "x.mnl", giving "x.mnl_renamed".
                    My.Computer.FileSystem.RenameFile(RenamedFullFile, Mid(RenamedFullFile, RenamedFullFile.LastIndexOf("\"c) + 2) & "_renamed")
                End If

                Dim nMenues As Integer = AcadApp.MenuGroups.Count
                AcadApp.MenuGroups.Load(MenuFullFileName)
                ' Success requires the group count to grow by exactly one during Load.
                If nMenues = AcadApp.MenuGroups.Count - 1 Then
                    addMenue = True
                End If
            Else
                addMenue = True
            End If
        Catch ex As Exception
        Finally
            ' Runs even after a failed load, so the .mnl always gets its original name back when
            ' it was renamed.
            If RenamedFullFile.Length > 0 AndAlso My.Computer.FileSystem.FileExists(RenamedFullFile & "_renamed") Then
                My.Computer.FileSystem.RenameFile(RenamedFullFile & "_renamed", Mid(RenamedFullFile, RenamedFullFile.LastIndexOf("\"c) + 2))
            End If
        End Try
    End Function
    Friend Shared Function removeMenu(ByRef AcadApp As Object, ByVal MenuFullFileName As String) As Boolean
        ' Vorsicht, funktioniert zumindest für manche Menüs nicht (TORTERIO-Rename im Menue bleibt erhalten)
        removeMenu = False
        Try
            Dim menuGroupNotFound As Boolean = False
            For Each mg In AcadApp.MenuGroups
                If mg.MenuFileName.ToUpper = MenuFullFileName.ToUpper Then
                    ' Dialogs are switched off with FILEDIA 0 so MENUUNLOAD takes the group name
                    ' from the command line, and FILEDIA is set back to 1 afterwards in the same
                    ' command string.
                    AcadApp.ActiveDocument.SendCommand("FILEDIA" & vbCr & "0" & vbCr & "_menuunload" & vbCr & mg.Name & vbCr & "FILEDIA" & vbCr & "1" & vbCr)
                    Exit For
                End If
            Next
            ' The result is True whenever the loop finished without an exception, whether or not a
            ' matching group was found.
            If menuGroupNotFound = False Then
                removeMenu = True
            End If
        Catch ex As Exception
            removeMenu = False
        End Try
    End Function
    Public Shared Function InitPreferences(ByRef AcadApp As Object, ByVal TORTERIOAcadAppsPath As String) As Boolean
        InitPreferences = False
        Try
            ' Returns False without any message when the folder is empty or does not exist.
            If TORTERIOAcadAppsPath IsNot Nothing AndAlso TORTERIOAcadAppsPath.Trim.Length > 0 AndAlso My.Computer.FileSystem.DirectoryExists(TORTERIOAcadAppsPath) Then
                If AcadApp IsNot Nothing Then
                    InitPreferences = addAcadSupportPath(AcadApp, TORTERIOAcadAppsPath)
                Else
                    MsgBox("Error setting preferences for Acad-Configuration (AcadApp COM object missing).")
                End If
            End If
        Catch ex As Exception
            MsgBox("Error setting preferences for Acad-Configuration")
        End Try
    End Function
    Public Shared Function ConfigModule(ByRef AcadApp As Object, ByVal CfgDirName As String, ByVal AcadMajorVersion As String, ByVal AcadMinorVersion As String, ByVal x64AddStr As String, ByVal Activate As Boolean, ByRef RetMsg As String) As Boolean
        ConfigModule = False
        Dim prevRetMsg As String = ""
        Try
            ' "C:\Cfg", "18", "02", "_x64" give "C:\Cfg\JalvoDor_18_02_x64.cfg".
            Dim CfgFullFileName As String = CfgDirName & "\JalvoDor_" & AcadMajorVersion & "_" & AcadMinorVersion & x64AddStr & ".cfg"
            ' The constructor swallows its own errors, so a missing or unreadable file only shows
            ' up as isOK being False.
            Dim cfgInfo As New CfgFileInfo(CfgFullFileName)
            If cfgInfo IsNot Nothing AndAlso cfgInfo.isOK Then
                ' Any messages from doConfigInAcad are passed on to RetMsg even when it succeeds.
                ConfigModule = cfgInfo.doConfigInAcad(AcadApp, Activate, prevRetMsg)
            Else
                prevRetMsg &= "Error handling Cfg-File '" & CfgFullFileName & "'" & vbCrLf
            End If
        Catch ex As Exception
            prevRetMsg &= ex.Message & vbCrLf
        End Try
        RetMsg = prevRetMsg
    End Function
End Class
