''' <summary>
''' Sets up and maintains a module installation from a single WinForms form with three panels: basic
''' options, CAD configuration and module updates. On load, the form finds its own exe path and
''' loads translation strings from resources\res.mdb beside the exe. It then translates its controls
''' and runs checkall, whose language and install-path checks feed subCheckTriStates; that step
''' enables or disables the configuration and update buttons. The checks write two values that the
''' click handlers read later: the language setting and the install path in My.Settings.
''' pAcadProcess tracks the one connected 'acad' process and is cleared through pAcadProcess_Exited.
''' Updates parse TORTERIO_UpdateParam.cfg files into the nested TORTERIOUpdateItem, which runs an
''' update exe and then the registration batch lines in regActiveX.
''' </summary>
Public Class F_Main

  Private Const DefAppRelativExePath As String = "JalvoDor\JalvoDor.exe"
  ''' <summary>
  ''' Full path of the running assembly, set by Initialize_AppPath; Initialize_ResStrings builds the
  ''' resource database path from its folder, so that step must run first.
  ''' </summary>
  Public Shared pExeFullFileName As String = ""
  ''' <summary>
  ''' Added to cfg file names on a 64-bit OS, both when modules are listed in
  ''' CMD_AcadCfg_ConnectToAcad_Click and when they are configured, so both sides look for the same
  ''' file name.
  ''' </summary>
  Public Const x64_FileNameAddStr As String = "_x64"

  ''' <summary>
  ''' Set only at the end of F_Main_Load. Until then the language combo handler skips its
  ''' save-and-retranslate branch, because checkLanguage sets SelectedIndex while the form is still
  ''' loading.
  ''' </summary>
  Private pFormIsInitialized As Boolean = False

  'Possible Values  0->Form not initialized
  '                 1->TabPage BasicOptions is visible
  '                 2->TabPage AcadCfg is visible
  '                 3->TabPage TORTERIOUpdate is visible
  Private pCurrentContent As Integer = 0

  ''' <summary>
  ''' The single 'acad' process the form is connected to. It is set in
  ''' CMD_AcadCfg_ConnectToAcad_Click and kept only for releases 18 to 20. It is reset to Nothing in
  ''' pAcadProcess_Exited once the process has exited, so Nothing means not connected.
  ''' </summary>
  Private pAcadProcess As Process = Nothing
  ''' <summary>
  ''' This delegate carries the exit notification to the UI thread (see pAcadProcess_Exited).
  ''' </summary>
  Private pAcadExitedDelegate As pcheckAcadExited

  ''' <summary>
  ''' Parameterless, so Me.Invoke can call pAcadExited_EventHandler without arguments.
  ''' </summary>
  Private Delegate Sub pcheckAcadExited()

  ''' <summary>
  ''' Shared translation source, Nothing until Initialize_ResStrings runs; getResStr returns its
  ''' input unchanged meanwhile, so messages raised that early show the untranslated key text.
  ''' </summary>
  Public Shared pResStringsObj As TORTERIOTools.TORTERIOResStrings = Nothing

#Region "Form Construction / Initialization"

  ''' <summary>
  ''' Steps are chained through RetVal, so a False from a step skips the later ones, and an
  ''' exception jumps to the catch, which logs a message.
  ''' </summary>
  Private Sub F_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Dim LastMsgID As Long = TORTERIOTools.TORTERIOMessaging.MessagesLastID 'Remember the latest MessageID, to realize if there is a new one...

      Try
        Dim RetVal As Boolean = True

        If RetVal Then RetVal = Initialize_AppPath()

        If RetVal Then Initialize_Language(Me)
        If RetVal Then RetVal = Initialize_ResStrings()
        If RetVal Then RetVal = Initialize_LanguageForm()

        If RetVal Then RetVal = Initialize_FormStart()

      Catch ex As Exception
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Unable to initialize UserInterface"), "TORTERIO.F_Main.F_Main_Load", ex)
      End Try

      ' Only a message logged during the steps (ID now above LastMsgID) makes the form show the
      ' new messages and close; a step that returned False without logging leaves the form open.
      If TORTERIOTools.TORTERIOMessaging.MessagesLastID > LastMsgID Then
        TORTERIOTools.TORTERIOMessaging.MessagesShow(LastMsgID)
        Me.Close()
      End If

    'If here, everything is initialized
    pFormIsInitialized = True
  End Sub

  ''' <summary>
  ''' Returns False, with a logged message, only if reading the assembly location throws.
  ''' </summary>
  Public Function Initialize_AppPath() As Boolean
    Dim RetVal As Boolean = False

    Try
      pExeFullFileName = Reflection.Assembly.GetExecutingAssembly.Location
      RetVal = True
    Catch ex As Exception
      TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Unable to get initializing-path"), "TORTERIO.F_Main.Initialize_AppPath", ex)
    End Try

    Return RetVal
  End Function


  ''' <summary>
  ''' Returns checkLanguage's result, which is True only when a language code is stored in the
  ''' settings.
  ''' </summary>
  Public Function Initialize_Language(ByRef AppFormObj As F_Main) As Boolean
    'Initializing Language
    Return checkLanguage()
  End Function

#End Region


  ''' <summary>
  ''' Calls myFinalize on any previous string object and drops it before creating a new one, so a
  ''' language switch reloads strings from the database. Always returns True; a failure only logs a
  ''' text-type message.
  ''' </summary>
  Public Function Initialize_ResStrings() As Boolean
    Try
      If pResStringsObj IsNot Nothing Then
        pResStringsObj.myFinalize()
        pResStringsObj = Nothing
      End If

      pResStringsObj = New TORTERIOTools.TORTERIOResStrings
      Dim ResDatabaseFullFileName As String = ""
      ' The base is the exe folder ("C:\A" for "C:\A\B.exe").
      ResDatabaseFullFileName = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.GetParentPath(pExeFullFileName), "resources\res.mdb")

      pResStringsObj.setResDatabase(ResDatabaseFullFileName, getAppInfo_LanguageCode("en-US"), True) 'if nothing selected, then use language "en-US"
    Catch ex As Exception
      TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Unable to get language-spezific translation strings"), "TORTERIO.F_Main.InitializeValues_ResStrings", ex, TORTERIOTools.TORTERIOMessaging.MsgTypes.mtText)
    End Try

    Return True
  End Function


  ''' <summary>
  ''' Reads the setting twice: first with no default, to tell whether any language is stored, then
  ''' with en-US as default, to pick the combo index. Codes other than en-US and de-AT select index
  ''' 0. Both branches set the language indicator and then re-evaluate the combined indicator
  ''' through subCheckTriStates.
  ''' </summary>
  Private Function checkLanguage() As Boolean
    Dim RetVal As Boolean = False
    Dim CurLang As String
    CurLang = getAppInfo_LanguageCode("") ' no default-value is given here, empty if no language is set within the settings

    If CurLang <> "" Then
      Select Case getAppInfo_LanguageCode("en-US") 'en-US is default, if nothing is given, then english language takes effect, not german!
        Case "en-US"
          COMB_BasicOptions_SelectLanguage.SelectedIndex = 0
        Case "de-AT"
          COMB_BasicOptions_SelectLanguage.SelectedIndex = 1
        Case Else
          COMB_BasicOptions_SelectLanguage.SelectedIndex = 0
      End Select


      TriState_BasicOptions_SelectLanguage.CurrentState = UC_ImgTriState.State.isOK
      RetVal = True
    Else ' no language is set within the settings
      ' With no stored language the combo gets placeholder text instead of an index, and the False
      ' result leads subCheckTriStates to disable the configuration and update buttons.
      TriState_BasicOptions_SelectLanguage.CurrentState = UC_ImgTriState.State.isNotOK
      COMB_BasicOptions_SelectLanguage.Text = "Select Language" ' unknown language, no default is changed

      RetVal = False
    End If

    subCheckTriStates()

    Return RetVal
  End Function

  ''' <summary>
  ''' Returns the stored setting when it is non-empty; otherwise returns the default if that has
  ''' non-blank text, else the empty setting. Examples: an empty setting with default "" gives "",
  ''' with "en-US" gives "en-US", and a Nothing default is treated as blank.
  ''' </summary>
  Private Function getAppInfo_LanguageCode(ByVal DefaultRetVal As String) As String
    Dim RetVal As String = My.Settings.TORTERIOAppLanguage
    If RetVal = "" Then
      If DefaultRetVal IsNot Nothing Then
        If DefaultRetVal.Trim.Length > 0 Then
          RetVal = DefaultRetVal
        End If
      End If
    End If

    Return RetVal
  End Function

  ''' <summary>
  ''' Maps the combo text to a code: "German / Deutsch" gives de-AT and any other text gives en-US.
  ''' checkLanguage runs on every change, even before initialization, so the indicators always
  ''' follow the combo.
  ''' </summary>
  Private Sub COMB_SelectLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMB_BasicOptions_SelectLanguage.SelectedIndexChanged
    If Me.pFormIsInitialized Then
      Dim NewLangID As String = "en-US"

      Select Case Me.COMB_BasicOptions_SelectLanguage.Text
        Case "German / Deutsch"
          NewLangID = "de-AT"
        Case Else
          'nothing to do
      End Select

      ' Compared with the raw setting (no default), so a first English choice on an empty setting
      ' counts as a change and gets saved.
      If getAppInfo_LanguageCode("") <> NewLangID Then
        'Changes to other language within installation and within the running program
        setAppInfo_LanguageCode(NewLangID)

        'Load the new language strings
        Initialize_ResStrings()

        'Translate the form!
        pResStringsObj.translateControls(Me, New ToolTip() {Me.ToolTipMain})
      End If
    End If

    checkLanguage()
  End Sub

  ''' <summary>
  ''' The comparison ignores case, so going from "en-us" to "en-US" writes nothing. Returns False
  ''' only if reading or saving the settings throws, after logging a message.
  ''' </summary>
  Public Function setAppInfo_LanguageCode(ByVal LangCode As String) As Boolean
    Dim RetVal As Boolean = True

    Try
      If My.Settings.TORTERIOAppLanguage.ToUpper <> LangCode.ToUpper Then
        My.Settings.TORTERIOAppLanguage = LangCode
        My.Settings.Save()
      End If
    Catch ex As Exception
      TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Error saving language-code in application settings"), "TORTERIO.F_Main.setRegistryInfo_LanguageCode", ex)
      RetVal = False
    End Try

    Return RetVal
  End Function

  ''' <summary>
  ''' Translates the form's controls and the main tooltip. With no string object loaded it returns
  ''' True without translating anything.
  ''' </summary>
  Public Function Initialize_LanguageForm() As Boolean
    Dim RetVal As Boolean = True
    If Not pResStringsObj Is Nothing Then
      'Translate the form!
      RetVal = pResStringsObj.translateControls(Me, New ToolTip() {Me.ToolTipMain})
    End If

    Return RetVal
  End Function

  ''' <summary>
  ''' Runs all checks (language, install path, CAD connection) and then puts the basic-options panel
  ''' in front whatever their results.
  ''' </summary>
  Public Function Initialize_FormStart() As Boolean
    checkall()

    'Form is shown, set the start-page
    PAN_BasicOptions.BringToFront()
    pCurrentContent = 1

    Return True
  End Function

  ''' <summary>
  ''' The combined indicator is OK only when both the language and the install-folder indicators are
  ''' OK. Otherwise both navigation buttons are disabled and the basic-options panel is brought to
  ''' the front, so a failed check always returns the view to basic options.
  ''' </summary>
  Private Sub subCheckTriStates()
    If TriState_BasicOptions_SelectLanguage.CurrentState = UC_ImgTriState.State.isOK _
    AndAlso TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.CurrentState = UC_ImgTriState.State.isOK _
    Then
      TriState_BasicOptions.CurrentState = UC_ImgTriState.State.isOK
      CMD_AcadCfg.Enabled = True
      CMD_TORTERIOUpdate.Enabled = True
    Else
      TriState_BasicOptions.CurrentState = UC_ImgTriState.State.isNotOK
      CMD_AcadCfg.Enabled = False
      CMD_TORTERIOUpdate.Enabled = False

      PAN_BasicOptions.BringToFront()
      pCurrentContent = 1
    End If
  End Sub

  ''' <summary>
  ''' Uses And, which does not short-circuit, so all three checks run and update their indicators
  ''' even after one of them fails.
  ''' </summary>
  Private Function checkall() As Boolean
    Dim RetVal As Boolean = True

    RetVal = RetVal And checkLanguage()
    RetVal = RetVal And checkTORTERIOAcadAppsPath()
    RetVal = RetVal And checkAcadStarted()

    Return RetVal
  End Function

  ''' <summary>
  ''' Expects this exe one level below a folder named TORTERIOAcadAppsBaseNET on a fixed, writable
  ''' drive, which must contain TORTERIO_Update\TORTERIO_Update.exe. ErrCode -1 means OK, 1xx is a
  ''' write-test failure, 2xx a location failure, and 3xx missing update parts.
  ''' </summary>
  Private Function checkTORTERIOAcadAppsPath() As Boolean
    Dim RetVal As Boolean = False

    ' Only the completed write test sets -1; every other value ends with RetVal False.
    Dim ErrCode As Integer = 0
    Dim pError As Exception = Nothing

    ' For example, "C:\Program Files\TORTERIOAcadAppsBaseNET\JalvoDor" resolves to "C:\Program
    ' Files\TORTERIOAcadAppsBaseNET". The TORTERIOAcadAppsBaseNET name test below depends on this
    ' resolving to the parent.
    Dim tmpTORTERIOAcadAppsPath As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath)
    ' Filled only when the folder name matches; otherwise it stays empty, and the text box is
    ' cleared at the end.
    Dim RetVal_TORTERIOApplicationsDirectoriy As String = ""

    ' Stored without a trailing backslash. Callers that need one append it
    ' (fillTORTERIOUpdateList, TORTERIOUpdateItem).
    If tmpTORTERIOAcadAppsPath.EndsWith("\") Then tmpTORTERIOAcadAppsPath = Strings.Left(tmpTORTERIOAcadAppsPath, tmpTORTERIOAcadAppsPath.Length - 1)

    ' Both sides are upper-cased, so the folder-name match ignores case.
    If tmpTORTERIOAcadAppsPath.ToUpper.EndsWith("TORTERIOAcadAppsBaseNET".ToUpper) Then
      RetVal_TORTERIOApplicationsDirectoriy = tmpTORTERIOAcadAppsPath

      ' A colon is taken as the sign of a drive letter; a UNC path has none and gives 202.
      If RetVal_TORTERIOApplicationsDirectoriy.Contains(":") Then
        ' The first two characters name the drive queried, e.g. "C:" from "C:\Program
        ' Files\TORTERIOAcadAppsBaseNET".
        Dim MyDrive As System.IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(Strings.Left(RetVal_TORTERIOApplicationsDirectoriy, 2))

        If MyDrive.DriveType = IO.DriveType.Fixed Then
          'OK, we are on a harddisk
          'Check further on permission problems
          Try
            ' The write test creates, appends, reads back and deletes a file. Each failing stage
            ' has its own code (103 create, 102 modify, 101 delete), and any exception gives 104.
            Dim TmpFile As String = My.Computer.FileSystem.CombinePath(RetVal_TORTERIOApplicationsDirectoriy, "JalvoDor_FileSystemTest.TXT")

            ' A test file left over from an earlier run is removed first, so creation starts from
            ' nothing.
            If My.Computer.FileSystem.FileExists(TmpFile) Then My.Computer.FileSystem.DeleteFile(TmpFile)
            If Not My.Computer.FileSystem.FileExists(TmpFile) Then
              'File not existent, should be existent after creation
              My.Computer.FileSystem.WriteAllText(TmpFile, "FirstAccess;", False)
              If My.Computer.FileSystem.FileExists(TmpFile) Then
                'Modify
                My.Computer.FileSystem.WriteAllText(TmpFile, "Modification", True)

                ' The second write appends (True), so the expected content is both strings joined
                ' together.
                If My.Computer.FileSystem.ReadAllText(TmpFile) = "FirstAccess;Modification" Then
                  'Delete
                  My.Computer.FileSystem.DeleteFile(TmpFile)

                  If Not My.Computer.FileSystem.FileExists(TmpFile) Then
                    'OK, no problems found, return value -1 means OK:
                    '  (definition is, that meanwhile in all other cases, the return value should be larger than zero, so NotOKs are found easyly!)
                    ErrCode = -1
                  Else
                    'Permission problem during deletion
                    ErrCode = 101
                  End If
                Else
                  'permission problem during modification
                  ErrCode = 102
                End If
              Else
                'problem due to invalid permission for file-creation
                ErrCode = 103
              End If
            End If
          Catch ex As Exception
            'Unknow error during creation/modification/deletion of file
            pError = ex
            ErrCode = 104
          End Try
        Else
          ErrCode = 201
        End If
      Else
        ErrCode = 202
      End If
    Else
      ErrCode = 203
    End If

    ' The update-tool checks run only after the folder test has passed: 301 for a missing folder,
    ' 302 for a missing exe.
    If ErrCode = -1 Then
      'Testing filesystem was successful, so check further
      Dim TORTERIOUpdateDir As String = My.Computer.FileSystem.CombinePath(tmpTORTERIOAcadAppsPath, "TORTERIO_Update")
      If My.Computer.FileSystem.DirectoryExists(TORTERIOUpdateDir) Then
        If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(TORTERIOUpdateDir, "TORTERIO_Update.exe")) Then
          'File found, everything needed for TORTERIO_Update is OK
        Else
          'TORTERIOUpdate.exe is missing
          ErrCode = 302
        End If
      Else
        'TORTERIOUpdate Folder is missing
        ErrCode = 301
      End If
    End If

    ' Each failure code adds one message naming the checked folder; 104 also passes the caught
    ' exception.
    Select Case ErrCode
      Case -1 ' Last test was TORTERIO_UpdateFound -> OK!

      Case 101
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Error during permission evaluation for the installation folder, deleting of files disallowed.") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")
      Case 102
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Error during permission evaluation for the installation folder, modification of files disallowed.") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")
      Case 103
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Error during permission evaluation for the installation folder, creation of files disallowed.") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")
      Case 104
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Error during permission evaluation for the installation folder") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath", pError)
      Case 201
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Installation drive is not a local harddisk, TORTERIOAcadAppsBaseNET has to be on a local drive.") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")
      Case 202
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Installation path does not look like a local harddisk, TORTERIOAcadAppsBaseNET has to be on a local drive like C:") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")
      Case 203
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Path of this EXE is not stored within the folder TORTERIOAcadAppsBaseNET, seems not to be copied correct from the installation package.") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")

      Case 301
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Folder TORTERIOAcadAppsBaseNET\TORTERIO_Update is missing, seems not to be copied correct from the installation package.") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")
      Case 302
        TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("File TORTERIOAcadAppsBaseNET\TORTERIO_Update\TORTERIO_Update.exe is missing, seems not to be copied correct from the installation package.") & vbNewLine & tmpTORTERIOAcadAppsPath, "TORTERIO.F_Main.checkTORTERIOAcadAppsPath")

      Case Else

    End Select
    'if ErrCode is -1 then everything is OK. This is the last test...
    If ErrCode = -1 Then RetVal = True

    ' The text box keeps the folder whenever the name check passed, so a later failure such as 101
    ' still shows the path.
    TXT_AcadAppsBaseNET_Folder.Text = RetVal_TORTERIOApplicationsDirectoriy

    ' Success stores and saves the install path that the configuration and update handlers read;
    ' failure sets it to empty, so those handlers see no install folder.
    If RetVal Then
      My.Settings.TORTERIOAcadAppsInstallPath = RetVal_TORTERIOApplicationsDirectoriy
      My.Settings.Save()

      TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.CurrentState = UC_ImgTriState.State.isOK
      CMD_AcadCfg.Enabled = True
      CMD_TORTERIOUpdate.Enabled = True
    Else
      My.Settings.TORTERIOAcadAppsInstallPath = ""
      TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.CurrentState = UC_ImgTriState.State.isNotOK
      CMD_AcadCfg.Enabled = False
      CMD_TORTERIOUpdate.Enabled = False

      PAN_BasicOptions.BringToFront()
      pCurrentContent = 1
    End If

    ' Re-evaluates the combined indicator, which can disable the buttons again when no language is
    ' set, even though the path passed.
    subCheckTriStates()

    Return RetVal
  End Function

#Region "Acad-connection"

  ''' <summary>
  ''' A Nothing sender makes pAcadProcess_Exited only release an exited process and refresh the
  ''' indicator, without trying to reconnect.
  ''' </summary>
  Private Sub F_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    pAcadProcess_Exited(Nothing, Nothing)
  End Sub

  ''' <summary>
  ''' Connected means a tracked process that has not exited; when not connected, the version label
  ''' is cleared as well.
  ''' </summary>
  Private Function checkAcadStarted() As Boolean
    Dim RetVal As Boolean = False

    RetVal = (pAcadProcess IsNot Nothing AndAlso Not pAcadProcess.HasExited)

    If RetVal Then
      TriState_AcadIsRunning.CurrentState = UC_ImgTriState.State.isOK
    Else
      TriState_AcadIsRunning.CurrentState = UC_ImgTriState.State.isNotOK
      L_StartedAutoCADVersion.Text = ""
    End If

    Return RetVal
  End Function

  ''' <summary>
  ''' The start and check/uncheck buttons are enabled only while the module list has at least one
  ''' folder.
  ''' </summary>
  Private Function checkAcadAppReadyForInstall() As Boolean
    Dim RetVal As Boolean = False

    If CHKLST_AcadCfg_ApplicationsToLoad.Items.Count > 0 Then
      CMD_AcadCfg_ApplicationsToLoad_Start.Enabled = True
      CMD_AcadCfg_CheckAll.Enabled = True
      CMD_AcadCfg_UncheckAll.Enabled = True
      RetVal = True
    Else
      CMD_AcadCfg_ApplicationsToLoad_Start.Enabled = False
      CMD_AcadCfg_CheckAll.Enabled = False
      CMD_AcadCfg_UncheckAll.Enabled = False
      RetVal = False
    End If

    Return RetVal
  End Function

#End Region

#Region "Form-Control"

  Private Sub CMD_InstallBasicFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_BasicOptions.Click
    PAN_BasicOptions.BringToFront()
    pCurrentContent = 1
  End Sub

  Private Sub CMD_AcadCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_AcadCfg.Click
    PAN_AcadCfg.BringToFront()
    pCurrentContent = 2
  End Sub

  ''' <summary>
  ''' The update list is rebuilt on every visit, which also reruns the install-path check and
  ''' rewrites the stored path.
  ''' </summary>
  Private Sub CMD_TORTERIOUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_TORTERIOUpdate.Click
    fillTORTERIOUpdateList()
    PAN_TORTERIOUpdate.BringToFront()
    pCurrentContent = 3
  End Sub

#End Region

#Region "Basic Options"

#End Region

#Region "AutoCAD Configuration"

  ''' <summary>
  ''' Keeps the current connection only when it is alive and is the only 'acad' process; otherwise
  ''' drops it and looks for exactly one running 'acad'. After connecting, it lists each direct
  ''' subfolder of the install path that holds the release- and bitness-specific cfg file, checked
  ''' by default. pAcadExited_EventHandler also calls it with Nothing arguments.
  ''' </summary>
  Private Sub CMD_AcadCfg_ConnectToAcad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_AcadCfg_ConnectToAcad.Click
    Dim LastMsgID As Long = TORTERIOTools.TORTERIOMessaging.MessagesLastID 'Remember the latest MessageID, to realize if there is a new one...
    Dim uAc As String = ""
    Dim uAcRev As String = ""

    Try
      ' GetUpperBound(0) = 0 means exactly one element, so a second running session sends control
      ' to the else branch, which reports it.
      If pAcadProcess IsNot Nothing AndAlso Not pAcadProcess.HasExited AndAlso Process.GetProcessesByName("acad").GetUpperBound(0) = 0 AndAlso pAcadProcess.Id = Process.GetProcessesByName("acad")(0).Id Then
        If Not JalvoDor_GlobalLibFunctions.getAcadReleaseInfo(pAcadProcess, uAc, uAcRev, False) Then
          uAc = ""
          uAcRev = ""
        End If
      Else
        ' Releases a previous, exited process first; with a Nothing sender no reconnect is
        ' attempted.
        pAcadProcess_Exited(Nothing, Nothing)
        Dim p() As Process = Process.GetProcessesByName("acad")

        ' An empty array has upper bound -1, which leads to the not-running messages.
        If p IsNot Nothing AndAlso p.GetUpperBound(0) >= 0 Then
          If p.GetUpperBound(0) = 0 Then
            pAcadProcess = p(0)
            If Not JalvoDor_GlobalLibFunctions.getAcadReleaseInfo(pAcadProcess, uAc, uAcRev, False) Then
              uAc = ""
              uAcRev = ""
            End If

            ' Only releases 18, 19 and 20 are accepted. Keep this range in step with the ProgID
            ' cases in CMD_AcadCfg_ApplicationsToLoad_Start_Click, or a connected session could
            ' have no matching COM class.
            If Val(uAc) > 17 AndAlso Val(uAc) <= 20 Then
              ' The exit notification is wired only for accepted releases; pAcadProcess_Exited
              ' later clears the field and reconnects through this delegate.
              pAcadExitedDelegate = AddressOf pAcadExited_EventHandler
              pAcadProcess.EnableRaisingEvents = True
              AddHandler pAcadProcess.Exited, AddressOf pAcadProcess_Exited
            Else
              'Error version no supported
              If pAcadProcess IsNot Nothing Then
                pAcadProcess = Nothing
              End If
              ' Adds the unsupported-version message only if no other message has been logged
              ' since this handler began.
              If TORTERIOTools.TORTERIOMessaging.MessagesLastID = LastMsgID Then
                TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("This version of AutoCAD is not supported by JalvoDor:") & " '" & uAc & "." & uAcRev & "'", "TORTERIO.F_Main.CMD_AcadCfg_ConnectToAcad_Click")
              End If
            End If
          Else
            'More than one version of AutoCAD
            TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("There are more than one session of AutoCAD running, please start only one instance"), "TORTERIO.F_Main.CMD_AcadCfg_ConnectToAcad_Click")
          End If
        Else
          'Acad is not running
          If pCurrentContent = 2 Then
            ' This handler also runs from pAcadExited_EventHandler, when the user may be on
            ' another page, which is why the message type depends on the visible page.
            TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("AutoCAD/BricsCAD is not running, please start AutoCAD and click then once more 'start'-button (within JalvoDor)"), "TORTERIO.F_Main.CMD_AcadCfg_ConnectToAcad_Click")
          Else
            'When not on PAN_AcadCfg, then only write into MsgLog
            TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("AutoCAD/BricsCAD is not running, please start AutoCAD and click then once more 'start'-button (within JalvoDor)"), "TORTERIO.F_Main.CMD_AcadCfg_ConnectToAcad_Click", , TORTERIOTools.TORTERIOMessaging.MsgTypes.mtText)
          End If
        End If
      End If
    Catch ex As Exception
      TORTERIOTools.TORTERIOMessaging.MessageAdd(getResStr("Error trying to connect to AutoCAD"), "TORTERIO.F_Main.CMD_AcadCfg_ConnectToAcad_Click", ex)
    End Try

    ' The label is set only when both version parts are known; checkAcadStarted below clears it
    ' when there is no connection.
    If uAc <> "" AndAlso uAcRev <> "" Then
      L_StartedAutoCADVersion.Text = "internal Version-Info: " & uAc & "." & uAcRev
      L_StartedAutoCADVersion.Refresh()
    End If

    ' Cleared on every call, so a failed connect leaves no modules from an earlier one.
    CHKLST_AcadCfg_ApplicationsToLoad.Items.Clear()
    If checkAcadStarted() Then
      Dim pArchString As String = ""
      If System.Environment.Is64BitOperatingSystem Then pArchString = x64_FileNameAddStr

      Dim BaseDir As String = My.Settings.TORTERIOAcadAppsInstallPath
      Dim actAcadRelDir As String = ""
      Dim cfgFileName As String = ""

      ' An empty setting (after a failed path check) or a missing folder shows a message box
      ' instead of listing modules.
      If BaseDir.Length > 0 AndAlso My.Computer.FileSystem.DirectoryExists(BaseDir) Then
        Dim SearchDirs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetDirectories(BaseDir)

        If SearchDirs IsNot Nothing AndAlso SearchDirs.Count > 0 Then
          ' For example, uAc "19", uAcRev "1" on a 64-bit OS gives "JalvoDor_19_1_x64.cfg". A
          ' module folder is listed only if this file sits directly inside it.
          cfgFileName = "JalvoDor_" & uAc & "_" & uAcRev & pArchString & ".cfg"

          ' Only direct subfolders are searched; each item's text is the full folder path, which
          ' ConfigModule later receives.
          For Each actAcadRelDir In SearchDirs
            If My.Computer.FileSystem.GetFiles(actAcadRelDir, FileIO.SearchOption.SearchTopLevelOnly, New String() {cfgFileName}).Count > 0 Then
              CHKLST_AcadCfg_ApplicationsToLoad.Items.Add(actAcadRelDir, True)
            End If
          Next
        End If
      Else
        MsgBox(getResStr("TORTERIO-AcadApplicationsDirectory does not exist or is not defined") & vbNewLine & vbNewLine & "CMD_AcadCfg_ConnectToAcad_Click")
      End If
    End If

    checkAcadAppReadyForInstall()

    If TORTERIOTools.TORTERIOMessaging.MessagesLastID > LastMsgID Then
      TORTERIOTools.TORTERIOMessaging.MessagesShow(LastMsgID) 'Show all new messages, only messages from now on!
    End If
  End Sub

  ''' <summary>
  ''' Checking decides the flag the Start handler passes to ConfigModule for each listed folder.
  ''' </summary>
  Private Sub CMD_AcadCfg_CheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_AcadCfg_CheckAll.Click
    If CHKLST_AcadCfg_ApplicationsToLoad.Items.Count > 0 Then
      For i As Integer = 0 To CHKLST_AcadCfg_ApplicationsToLoad.Items.Count - 1
        CHKLST_AcadCfg_ApplicationsToLoad.SetItemChecked(i, True)
      Next
    End If
  End Sub

  Private Sub CMD_AcadCfg_UncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_AcadCfg_UncheckAll.Click
    If CHKLST_AcadCfg_ApplicationsToLoad.Items.Count > 0 Then
      For i As Integer = 0 To CHKLST_AcadCfg_ApplicationsToLoad.Items.Count - 1
        CHKLST_AcadCfg_ApplicationsToLoad.SetItemChecked(i, False)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Needs a live connection and an existing install folder. It re-reads the release, opens the COM
  ''' application for releases 18 to 20, prepares preferences and adds the install path as trusted.
  ''' It then calls ConfigModule for every listed folder, checked or not, passing its check state.
  ''' Errors collect in pStartError and appear in one message box, and the Finally block sets the
  ''' status label and restores the cursor on every path.
  ''' </summary>
  Private Sub CMD_AcadCfg_ApplicationsToLoad_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_AcadCfg_ApplicationsToLoad_Start.Click
    Me.Cursor = Cursors.WaitCursor

    ' IsOK and exStarted together choose the final label: finished, not started (no live process),
    ' or ended with error.
    Dim IsOK As Boolean = True
    Dim exStarted As Boolean = True
    Dim uAc As String = ""
    Dim uAcRev As String = ""
    Dim pArch As String = ""

    If System.Environment.Is64BitOperatingSystem Then pArch = x64_FileNameAddStr

    Try
      'Is AutoCAD/BricsCAD connected?
      If pAcadProcess IsNot Nothing AndAlso Not pAcadProcess.HasExited Then
        Dim pAcadAppsBaseNET As String = My.Settings.TORTERIOAcadAppsInstallPath

        If pAcadAppsBaseNET IsNot Nothing AndAlso My.Computer.FileSystem.DirectoryExists(pAcadAppsBaseNET) Then
          If JalvoDor_GlobalLibFunctions.getAcadReleaseInfo(pAcadProcess, uAc, uAcRev, False) Then
            Dim pStartOK As Boolean = True
            Dim pStartError As String = ""

            Dim pAcadApp As Object = Nothing

            Try
              ' Each accepted release maps to its versioned ProgID; any other release adds an
              ' error text and skips configuration.
              Select Case uAc
                Case "18"
                  pAcadApp = JalvoDor_GlobalLibFunctions.getAcadApplication(pAcadProcess, "AutoCAD.Application.18", False)
                Case "19"
                  pAcadApp = JalvoDor_GlobalLibFunctions.getAcadApplication(pAcadProcess, "AutoCAD.Application.19", False)
                Case "20"
                  pAcadApp = JalvoDor_GlobalLibFunctions.getAcadApplication(pAcadProcess, "AutoCAD.Application.20", False)
                Case Else
                  pStartError &= getResStr("This release of JalvoDor supports AutoCAD 2010 to 2015") & ", " & uAc & "." & uAcRev & " " & getResStr("is not supported") & "."
                  pStartOK = False
              End Select


            Catch ex As Exception
              pStartError &= getResStr("Error connecting to AutoCAD/BricsCAD") & "." & vbNewLine & ex.Message & vbNewLine
              pStartOK = False
            End Try

            ' The chain stops at the first False: no application object, failed preference setup
            ' or a failed trusted-path addition leaves all modules unconfigured.
            If pStartOK Then pStartOK = (pAcadApp IsNot Nothing)

            If pStartOK Then pStartOK = JalvoDor_GlobalLibFunctions.InitPreferences(pAcadApp, pAcadAppsBaseNET)
            If pStartOK Then pStartOK = JalvoDor_GlobalLibFunctions.addAcadTrustedPath(pAcadApp, pAcadAppsBaseNET)

            If pStartOK Then
              For pCount As Integer = 0 To CHKLST_AcadCfg_ApplicationsToLoad.Items.Count - 1
                Dim tmpDir As String = CHKLST_AcadCfg_ApplicationsToLoad.Items(pCount).ToString
                Dim tmpError As String = ""

                L_AcadCfgMessages.Text = tmpDir
                L_AcadCfgMessages.Refresh()

                If JalvoDor_GlobalLibFunctions.ConfigModule(pAcadApp, tmpDir, uAc, uAcRev, pArch, CHKLST_AcadCfg_ApplicationsToLoad.GetItemChecked(pCount), tmpError) = False Then
                  ' LastIndexOf is zero-based and Mid one-based, hence +2: for "C:\Base\ModA"
                  ' LastIndexOf gives 7, and Mid from 9 gives "ModA".
                  pStartError &= getResStr("Error configuring module") & " '" & Mid(CHKLST_AcadCfg_ApplicationsToLoad.Items(pCount).ToString, CHKLST_AcadCfg_ApplicationsToLoad.Items(pCount).ToString.LastIndexOf("\") + 2) & "' " & tmpError & vbNewLine
                  IsOK = False
                End If
              Next
            End If

            ' Any collected error text, including the unsupported-release text, appears once and
            ' marks the run as failed.
            If pStartError.Length > 0 Then
              MsgBox(pStartError)
              IsOK = False
            End If
          End If
        Else
          MsgBox(getResStr("TORTERIO-AcadApplicationsDirectory does not exist or is not defined"))
          IsOK = False
        End If
      Else
        MsgBox(getResStr("AutoCAD/BricsCAD is not running, please start and click then once more 'start'-button (within JalvoDor)"))
        IsOK = False
        exStarted = False
      End If
    Catch ex As Exception
      MsgBox(getResStr("Error doing configuration of AutoCAD/BricsCAD") & vbNewLine & vbNewLine & "CMD_AcadCfg_ApplicationsToLoad_Start_Click" & vbNewLine & ex.Message)
      IsOK = False
    Finally
      If IsOK Then
        L_AcadCfgMessages.Text = getResStr("AutoCAD/BricsCAD-Configuration finished")
      ElseIf Not exStarted Then
        L_AcadCfgMessages.Text = getResStr("AutoCAD/BricsCAD not started")
      Else
        L_AcadCfgMessages.Text = getResStr("AutoCAD/BricsCAD-Configuration ended with error")
      End If
      L_AcadCfgMessages.Refresh()
      ' Lets the label repaint before the cursor is reset.
      Application.DoEvents()

      Me.Cursor = Cursors.Default
    End Try
  End Sub

#End Region

#Region "TORTERIOUpdate"

  ''' <summary>
  ''' Refuses to run while any 'acad' process exists, then rechecks the install path and reads
  ''' TORTERIO_UpdateParam.cfg from every checked module. Valid items update in list order, each
  ''' waiting for its exe. An item flagged QuitAcConfNET is started last without waiting, and the
  ''' form then closes; more than one such item cancels that final step with a message.
  ''' </summary>
  Private Sub CMD_TORTERIOUpdate_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_TORTERIOUpdate_Start.Click
    Dim RetVal As Boolean = True
    Dim doFinal As Boolean = False

    Dim pLastFoundSelfUpdate As TORTERIOUpdateItem = Nothing

    Try
      If RetVal Then
        'Ermittle ob der Prozess schon gestartet wurde
        Dim arrAcadProcesse As Process() = Process.GetProcessesByName("acad")
        ' True when no process is found, since an empty array has upper bound -1.
        RetVal = (arrAcadProcesse Is Nothing OrElse arrAcadProcesse.GetUpperBound(0) < 0)
        If Not RetVal Then MsgBox(getResStr("There is at least one AutoCAD-session running, please close all AutoCAD's and retry!") & vbNewLine & vbNewLine & Err.Description)
      End If

      ' checkTORTERIOAcadAppsPath also rewrites the stored install path that the loop below
      ' combines with each folder.
      If RetVal AndAlso checkTORTERIOAcadAppsPath() Then
        If CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items Is Nothing OrElse CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items.Count = 0 Then
          MsgBox(getResStr("No update-information found (based on installed TORTERIO-Applications/-modules)") & vbNewLine & vbNewLine & Err.Description)
          RetVal = False
        End If
      Else
        RetVal = False
      End If

      If RetVal Then
        Dim ErrDescr As String = ""

        Dim AppList As New Collection

        For Each tmpDir As String In CHKLST_TORTERIOUpdate_ApplicationsToUpdate.CheckedItems
          ' List entries are folder paths relative to the install path (see fillTORTERIOUpdateList).
          Dim CompleteCfgFileName As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.CombinePath(My.Settings.TORTERIOAcadAppsInstallPath, tmpDir), "TORTERIO_UpdateParam.cfg")
          ' An item whose file is missing, or which lacks UpdateExe or Param, fails IsOK and is
          ' reported by its folder name.
          Dim actItem As New TORTERIOUpdateItem(CompleteCfgFileName, My.Settings.TORTERIOAcadAppsInstallPath)

          If actItem.IsOK Then
            AppList.Add(actItem)
          Else
            ErrDescr &= getResStr("Error reading") & " " & tmpDir & vbNewLine
          End If
        Next

        If ErrDescr.Length > 0 Then
          If AppList.Count > 0 Then
            ' Only Yes proceeds; No and Cancel both stop before any update runs.
            RetVal = (MsgBox(getResStr("Errors occured during evaluation of update-configfiles, proceed?"), MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes)
          Else
            MsgBox(getResStr("Error reading update-configfiles, update cancelled"))
            RetVal = False
          End If
        End If


        If RetVal AndAlso AppList.Count > 0 Then
          Dim doFinalItems As New Collection

          For Each actItem As TORTERIOUpdateItem In AppList
            ' Items flagged QuitAcConfNET are held back, because finishing them requires this
            ' program to close. They run last, after this loop.
            If Not actItem.QuitAcConfNET Then
              L_TORTERIOUpdate_Messages.Text = "Update: " & actItem.Name
              L_TORTERIOUpdate_Messages.Refresh()
              Application.DoEvents()

              ' Items run one after another, because each DoUpdate call blocks until its exe has
              ' ended.
              If Not actItem.DoUpdate Then ErrDescr &= getResStr("Error updating") & " " & actItem.Name & vbNewLine
            Else
              doFinalItems.Add(actItem)
            End If
          Next

          If doFinalItems.Count > 0 Then
            If doFinalItems.Count > 1 Then
              MsgBox(getResStr("Not more than 1 update possible, that requires quit of JalvoDor, please mail this info to 'hotline@vendor.example'"))
            Else
              ' Collection indexes start at 1, so this is the single held-back item.
              pLastFoundSelfUpdate = doFinalItems(1)
            End If
          End If
        End If
        If ErrDescr.Length > 0 Then MsgBox(getResStr("Errors occured during update") & vbNewLine & vbNewLine & ErrDescr)
      End If
    Catch ex As Exception
      MsgBox(getResStr("Unknown error") & vbNewLine & vbNewLine & Err.Description)
      RetVal = False
    Finally
    End Try

    ' The held-back update is started without waiting, and the form closes right after starting
    ' it.
    If pLastFoundSelfUpdate IsNot Nothing Then
      MsgBox(getResStr("JalvoDor will be closed to finish the update-process"))
      pLastFoundSelfUpdate.DoUpdate(False) 'Now, the update of JalvoDor finishes the main-process
      Me.Close()
    Else
      L_TORTERIOUpdate_Messages.Text = "Update selected modules finished"
      L_TORTERIOUpdate_Messages.Refresh()
      Application.DoEvents()
    End If
  End Sub

  ''' <summary>
  ''' Lists every TORTERIO_UpdateParam.cfg at any depth below the install path, all checked, each as
  ''' its folder path relative to that path. Files inside a folder named UPDATE are skipped.
  ''' </summary>
  Private Function fillTORTERIOUpdateList() As Boolean
    Dim RetVal As Boolean = False

    CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items.Clear()

    If checkTORTERIOAcadAppsPath() Then
      Dim UpdateDirName As String = My.Settings.TORTERIOAcadAppsInstallPath
      ' The trailing backslash makes UpdateDirName.Length + 1 land on the first character after it
      ' in the Mid below.
      If Not UpdateDirName.EndsWith("\") Then UpdateDirName &= "\"

      Dim FileList As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(UpdateDirName, FileIO.SearchOption.SearchAllSubDirectories, New String() {"TORTERIO_UpdateParam.cfg"})

      If FileList IsNot Nothing AndAlso FileList.Count > 0 Then
        For Each actUpdatefile As String In FileList
          ' Both sides are upper-cased, so the match ignores case.
          If Not actUpdatefile.ToUpper Like "*\UPDATE\TORTERIO_UpdateParam.cfg".ToUpper Then 'Do not list the updating tool itself
            ' With base "C:\Base\", the file "C:\Base\ModA\Sub\TORTERIO_UpdateParam.cfg" gives
            ' "ModA\Sub".
            Dim actDirName As String = Mid(Strings.Left(actUpdatefile, actUpdatefile.LastIndexOf(IO.Path.DirectorySeparatorChar)), UpdateDirName.Length + 1)
            CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items.Add(actDirName, True)
          End If
        Next
      End If
    End If

    Return RetVal
  End Function

  ''' <summary>
  ''' Reads one update cfg file. Lines starting with ' or # are skipped, and Param and UpdateExe
  ''' take the rest of the line after the key and one more character, trimmed. A QuitAcConfNET line
  ''' sets the flag whatever follows the key. A later line with the same key overwrites an earlier
  ''' one.
  ''' </summary>
  Private Class TORTERIOUpdateItem
    Public Sub New(ByVal FullFileName As String, ByVal TORTERIOAcadAppsBaseNETPath As String)
      Try
        ' A missing file leaves pDirName empty, so IsOK is False.
        If My.Computer.FileSystem.FileExists(FullFileName) Then
          pTORTERIOAcadAppsBaseNETPath = TORTERIOAcadAppsBaseNETPath
          If Not pTORTERIOAcadAppsBaseNETPath.EndsWith("\") Then pTORTERIOAcadAppsBaseNETPath &= "\"
          pDirName = Strings.Left(FullFileName, FullFileName.LastIndexOf(IO.Path.DirectorySeparatorChar))

          Dim TmpFileContent As String = My.Computer.FileSystem.ReadAllText(FullFileName, System.Text.Encoding.Default)
          If TmpFileContent.Trim.Length > 0 Then
            Dim OneLine As String
            For Each OneLine In Split(TmpFileContent, vbNewLine)
              If Not OneLine.StartsWith("'") AndAlso Not OneLine.StartsWith("#") Then
                Dim FirstPart As String = TORTERIOTools.TORTERIOString.TORTERIO_StringPart(OneLine, 0, "=")

                Select Case FirstPart.Trim.ToUpper
                  Case "Param".ToUpper
                    pParam = Mid(OneLine, FirstPart.Length + 2).Trim
                  Case "UpdateExe".ToUpper
                    pUpdateExe = Mid(OneLine, FirstPart.Length + 2).Trim
                  Case "QuitAcConfNET".ToUpper
                    pQuitAcConfNET = True
                End Select
              End If
            Next
          End If
        End If
      Catch ex As Exception
        ' Clearing pDirName makes IsOK False after any read error.
        pDirName = ""
      End Try
    End Sub

    ''' <summary>
    ''' Install path that always ends in a backslash after New; Name and DoUpdate rely on that.
    ''' </summary>
    Private pTORTERIOAcadAppsBaseNETPath As String = ""
    Private pDirName As String = ""
    Private pUpdateExe As String = ""
    Private pQuitAcConfNET As Boolean = False
    Private pParam As String = ""

    ''' <summary>
    ''' Valid only with a directory, an update exe and parameters; a QuitAcConfNET flag alone is not
    ''' enough.
    ''' </summary>
    Friend ReadOnly Property IsOK() As Boolean
      Get
        Return (pDirName.Trim.Length > 0 AndAlso pUpdateExe.Trim.Length > 0 AndAlso pParam.Trim.Length > 0)
      End Get
    End Property

    Friend ReadOnly Property QuitAcConfNET() As Boolean
      Get
        Return pQuitAcConfNET
      End Get
    End Property

    ''' <summary>
    ''' The folder path relative to the install path: with "C:\Base\" (length 8), the folder
    ''' "C:\Base\ModA" gives Mid from 9, which is "ModA".
    ''' </summary>
    Friend ReadOnly Property Name() As String
      Get
        Return Mid(pDirName, pTORTERIOAcadAppsBaseNETPath.Length + 1)
      End Get
    End Property

    Private ReadOnly Property Param() As String
      Get
        ' The placeholder is replaced by the install path, which always ends in a backslash (see New).
        Return pParam.Replace("%ISHAAB%", pTORTERIOAcadAppsBaseNETPath)
      End Get
    End Property

    ''' <summary>
    ''' Resolves UpdateExe against the install path and runs it hidden with the expanded parameters.
    ''' With Wait, it blocks until the exe ends and then registers the module folder through
    ''' regActiveX. Without Wait, it only starts the exe and returns False. A missing exe or any
    ''' exception also returns False.
    ''' </summary>
    Friend Function DoUpdate(Optional ByVal Wait As Boolean = True) As Boolean
      Dim RetVal As Boolean = False
      Try
        Dim FullUpdateExe As String = My.Computer.FileSystem.CombinePath(pTORTERIOAcadAppsBaseNETPath, pUpdateExe)

        If My.Computer.FileSystem.FileExists(FullUpdateExe) Then
          If Wait Then
            ' With Wait and no timeout, Shell waits without limit and returns 0 once the program
            ' has ended.
            If Shell(FullUpdateExe & " " & Param, AppWinStyle.Hide, Wait) = 0 Then
              F_Main.regActiveX(pDirName)
              RetVal = True
            End If
          Else
            Shell(FullUpdateExe & " " & Param, AppWinStyle.Hide, False)
          End If
        End If
      Catch ex As Exception
        'Nothing to do
      End Try
      Return RetVal
    End Function
  End Class

  Private Sub CMD_TORTERIOUpdate_CheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_TORTERIOUpdate_CheckAll.Click
    If CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items.Count > 0 Then
      For i As Integer = 0 To CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items.Count - 1
        CHKLST_TORTERIOUpdate_ApplicationsToUpdate.SetItemChecked(i, True)
      Next
    End If
  End Sub

  Private Sub CMD_TORTERIOUpdate_UnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_TORTERIOUpdate_UnCheckAll.Click
    If CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items.Count > 0 Then
      For i As Integer = 0 To CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Items.Count - 1
        CHKLST_TORTERIOUpdate_ApplicationsToUpdate.SetItemChecked(i, False)
      Next
    End If
  End Sub

#End Region

#Region "Exit"

  Private Sub CMD_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_Exit.Click
    Me.Close()
  End Sub

#End Region

#Region "AcadEvents"

  ''' <summary>
  ''' Called by the process's Exited event on a worker thread, by FormClosing, and by the connect
  ''' handler with Nothing arguments. It clears pAcadProcess only once that process has exited. A
  ''' non-Nothing sender (the real event) reconnects through the delegate; otherwise only the
  ''' indicator is refreshed. On Error Resume Next lets the remaining statements run if one throws.
  ''' </summary>
  Private Sub pAcadProcess_Exited(ByVal sender As Object, ByVal e As System.EventArgs)
    On Error Resume Next
    ' The Exited event is raised on a worker thread. The handler moves to the UI thread, so the
    ' field is not released while a click handler there is using it.
    If Me.InvokeRequired Then
      ' Invoke blocks the worker thread until the call on the UI thread returns.
      Me.Invoke(New EventHandler(AddressOf pAcadProcess_Exited), sender, e)
      Exit Sub
    End If
    If pAcadProcess IsNot Nothing AndAlso pAcadProcess.HasExited Then
      ' Unhooking stops the released process object from calling this handler again.
      pAcadProcess.EnableRaisingEvents = False
      RemoveHandler pAcadProcess.Exited, AddressOf pAcadProcess_Exited

      pAcadProcess = Nothing
    End If

    If sender IsNot Nothing Then
      ' The reconnect goes through the delegate. The delegate is assigned in
      ' CMD_AcadCfg_ConnectToAcad_Click before events are enabled, so it is set whenever the
      ' process has raised the event.
      Me.Invoke(pAcadExitedDelegate)
    Else
      checkAcadStarted()
    End If
    On Error GoTo 0
  End Sub

  ''' <summary>
  ''' Reuses the connect button handler, so after an exit the form searches for a new single 'acad'
  ''' process and rebuilds the module list.
  ''' </summary>
  Private Sub pAcadExited_EventHandler()
    CMD_AcadCfg_ConnectToAcad_Click(Nothing, Nothing)
  End Sub

#End Region

  ''' <summary>
  ''' Each non-empty line of TORTERIOWinReg.bat in that folder runs as its own hidden command, with
  ''' %1 replaced by the folder path. Errors are swallowed.
  ''' </summary>
  Private Shared Sub regActiveX(ByVal DirName As String)
    Try
      If My.Computer.FileSystem.DirectoryExists(DirName) Then
        ' Only the folder itself is searched for this exact name, so at most one batch file
        ' matches.
        Dim RegFileList As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(DirName, FileIO.SearchOption.SearchTopLevelOnly, New String() {"TORTERIOWinReg.bat"})

        If RegFileList IsNot Nothing AndAlso RegFileList.Count > 0 Then
          For Each tmpRegFile As String In RegFileList
            Dim RegBatchFileContent As String = My.Computer.FileSystem.ReadAllText(tmpRegFile)
            For Each tmpLine As String In Split(RegBatchFileContent, vbNewLine)
              If tmpLine.Length > 0 Then
                ' The +1 keeps the trailing backslash. "C:\Base\ModA\TORTERIOWinReg.bat" gives
                ' "C:\Base\ModA\".
                Dim RunCmd As String = Replace(tmpLine, "%1", Strings.Left(tmpRegFile, tmpRegFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1))
                ' Shell returns 0 when the command ends within 20000 ms and the process ID
                ' otherwise, so the message box appears for a command still running after 20
                ' seconds.
                Dim TmpRetVal As Integer = Shell(RunCmd, AppWinStyle.Hide, True, 20000)
                If TmpRetVal <> 0 Then
                  'Error happend during registration, 1=error, 0=success
                  MsgBox(getResStr("Error registering files called by") & " '" & RunCmd & "'")
                End If
              End If
            Next
          Next
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Returns the key text itself when no string object is loaded, so it works before
  ''' Initialize_ResStrings and from shared code such as regActiveX.
  ''' </summary>
  Public Shared Function getResStr(ByVal Str As String) As String
    If pResStringsObj IsNot Nothing Then
      Return pResStringsObj.getResStr(Str)
    Else
      Return Str
    End If
  End Function

  ''' <summary>
  ''' Overwrites the destination, and success means the destination exists afterwards. A missing
  ''' source returns False with RetMsg unchanged, while an exception puts its message into RetMsg.
  ''' </summary>
  Private Function copyFile(ByVal SourceFileName As String, ByVal DestFileName As String, ByRef RetMsg As String, ByRef MsgLabel As Label) As Boolean
    Dim RetVal As Boolean = False

    Try
      If MsgLabel IsNot Nothing Then
        MsgLabel.Text = SourceFileName & "   >>>>>   " & DestFileName
        MsgLabel.Refresh()
        Application.DoEvents()
      End If

      If My.Computer.FileSystem.FileExists(SourceFileName) Then
        My.Computer.FileSystem.CopyFile(SourceFileName, DestFileName, True)
        RetVal = My.Computer.FileSystem.FileExists(DestFileName)
      End If
    Catch ex As Exception
      RetMsg = ex.Message
      RetVal = False
    End Try

    Return RetVal
  End Function

  ''' <summary>
  ''' Copies the whole tree with overwrite, then registers the destination folder through regActiveX
  ''' only if its top level holds at least one file. A copy that has only subfolders returns False.
  ''' </summary>
  Private Function copyDirectoy(ByVal SourceDirName As String, ByVal DestDirName As String, ByRef RetMsg As String, ByRef MsgLabel As Label) As Boolean
    Dim RetVal As Boolean = False

    Try
      If MsgLabel IsNot Nothing Then
        MsgLabel.Text = SourceDirName & "   >>>>>   " & DestDirName
        MsgLabel.Refresh()
        Application.DoEvents()
      End If

      If My.Computer.FileSystem.DirectoryExists(SourceDirName) Then
        My.Computer.FileSystem.CopyDirectory(SourceDirName, DestDirName, True)
        If My.Computer.FileSystem.DirectoryExists(DestDirName) Then
          If My.Computer.FileSystem.GetFiles(DestDirName, FileIO.SearchOption.SearchTopLevelOnly, New String() {"*"}).Count > 0 Then
            F_Main.regActiveX(DestDirName)
            RetVal = True
          End If
        End If
      End If
    Catch ex As Exception
      RetMsg = ex.Message
      RetVal = False
    End Try

    Return RetVal
  End Function

End Class
