Imports TORTERIO
Imports TORTERIO.TORTERIOTools
Imports State = TORTERIO.UC_ImgTriState.State

''' <summary>One test for each task of the program, through F_Main as the program starts it.</summary>
Public Class JobTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so ResetTree runs before each one.
    ''' </summary>
    Public Sub New()
        ResetTree()
    End Sub

    ''' <summary>A module with a cfg for the stand-in's release, a menu with its .mnl and a support folder.</summary>
    Friend Shared Sub WriteAcadModule(ByVal Name As String)
        ' The cfg's name fits release 19.01 x64, the one derived from the default version "19.1s",
        ' so the module is listed after connecting. The "# Name" line is a comment and is skipped.
        WriteFile(Name & "/JalvoDor_19_01_x64.cfg", "# " & Name, "APPNAME=" & Name, "MENULOAD=" & Name & ".cuix", "SUPPORTPATHADD=support")
        WriteFile(Name & "/" & Name & ".cuix", "menu")
        WriteFile(Name & "/" & Name & ".mnl", "(princ)")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDir, Name, "support"))
    End Sub

    Friend Shared Sub WriteUpdateModule(ByVal Name As String, ParamArray ExtraLines() As String)
        ' The %ISHAAB% in Param is replaced before the updater runs.
        ' StartUpdateRunsEachUpdaterThenItsRegistration expects it to become BaseDir followed by a
        ' backslash.
        WriteFile(Name & "/TORTERIO_UpdateParam.cfg", {"UpdateExe=TORTERIO_Update\TORTERIO_Update.exe", "Param=-module " & Name & " -base %ISHAAB%"}.Concat(ExtraLines).ToArray)
    End Sub

    Friend Shared Sub Connect(ByVal Frm As F_Main)
        ' The configure page is brought forward first, because clicking connect off that page
        ' shows no box.
        Frm.CMD_AcadCfg.PerformClick()
        Frm.CMD_AcadCfg_ConnectToAcad.PerformClick()
    End Sub

    <Fact>
    Public Sub StartRunsTheChecksOnBasicOptions()
        ' An empty language setting counts as no language chosen, so the language check is not OK
        ' while the other start checks run.
        TORTERIO.My.Settings.TORTERIOAppLanguage = ""
        Run(Sub(Frm)
                Assert.Same(Frm.PAN_BasicOptions, PageInFront(Frm))
                Assert.Equal(State.isNotOK, Frm.TriState_BasicOptions_SelectLanguage.CurrentState)
                Assert.Equal(State.isOK, Frm.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.CurrentState)
                Assert.Equal(State.isNotOK, Frm.TriState_AcadIsRunning.CurrentState)
                Assert.Equal(BaseDir, Frm.TXT_AcadAppsBaseNET_Folder.Text)
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChosenLanguageIsStoredAndKept()
        TORTERIO.My.Settings.TORTERIOAppLanguage = ""
        ' The texts are read from resources\res.mdb beside the exe; where it cannot be read, the
        ' logged failure is the one of opening that file.
        Dim Expected As Exception = Record.Exception(Sub() Call New TORTERIOResStrings().setResDatabase(TORTERIO.My.Computer.FileSystem.CombinePath(ExeDir, "resources\res.mdb"), "de-AT", True))
        Dim Log As New IO.StringWriter
        Dim Listener As New TextWriterTraceListener(Log)
        ' MessageAdd writes each message to the trace, so this listener captures the logged
        ' failure.
        Trace.Listeners.Add(Listener)
        Run(Sub(Frm)
                ' Index 1 stands for de-AT here. Choosing it stores the code, marks the check OK
                ' and enables the other page buttons.
                Frm.COMB_BasicOptions_SelectLanguage.SelectedIndex = 1
                Assert.Equal("de-AT", TORTERIO.My.Settings.TORTERIOAppLanguage)
                Assert.Equal(State.isOK, Frm.TriState_BasicOptions_SelectLanguage.CurrentState)
                Assert.True(Frm.CMD_AcadCfg.Enabled AndAlso Frm.CMD_TORTERIOUpdate.Enabled)
            End Sub)
        ' Removed before asserting, so later tests do not write into Log.
        Trace.Listeners.Remove(Listener)
        ' MessageAdd puts the source in brackets on its own line with the exception text below,
        ' and the trace turns each line break into " | ". That gives
        ' "(TORTERIO.F_Main.InitializeValues_ResStrings) | <exception message>".
        Assert.Contains("(TORTERIO.F_Main.InitializeValues_ResStrings) | " & Expected.Message, Log.ToString)
        ' A new Run starts the form again, and the combo must show the language stored by the
        ' first run.
        Run(Sub(Frm) Assert.Equal("German / Deutsch", Frm.COMB_BasicOptions_SelectLanguage.Text))
    End Sub

    <Fact>
    Public Sub FolderFailureAtStartShowsItsMessageAndCloses()
        ' Without the updater exe the start check fails. The form closes after one box, and the
        ' install path setting stays "".
        IO.File.Delete(IO.Path.Combine(BaseDir, "TORTERIO_Update", "TORTERIO_Update.exe"))
        Run(Sub(Frm)
                Assert.False(Frm.Visible)
                Assert.Contains("TORTERIO_Update.exe is missing", Assert.Single(Boxes))
                Assert.Equal("", TORTERIO.My.Settings.TORTERIOAcadAppsInstallPath)
            End Sub)
    End Sub

    <Fact>
    Public Sub PageButtonsBringTheirPagesForwardAndExitCloses()
        Run(Sub(Frm)
                Frm.CMD_AcadCfg.PerformClick()
                Assert.Same(Frm.PAN_AcadCfg, PageInFront(Frm))
                Frm.CMD_TORTERIOUpdate.PerformClick()
                Assert.Same(Frm.PAN_TORTERIOUpdate, PageInFront(Frm))
                Frm.CMD_BasicOptions.PerformClick()
                Assert.Same(Frm.PAN_BasicOptions, PageInFront(Frm))
                Frm.CMD_Exit.PerformClick()
                Assert.False(Frm.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConnectListsTheModulesForTheRunningRelease()
        WriteAcadModule("ModA")
        ' ModB's cfg is for 18.02 x64, not the running 19.01, so only ModA is listed, and it
        ' starts checked.
        WriteFile("ModB/JalvoDor_18_02_x64.cfg", "APPNAME=ModB")
        StartAcad()
        Run(Sub(Frm)
                Connect(Frm)
                Assert.Equal(IO.Path.Combine(BaseDir, "ModA"), Assert.Single(Frm.CHKLST_AcadCfg_ApplicationsToLoad.CheckedItems))
                ' The label shows major and minor as derived from "19.1s", the minor padded to two
                ' digits.
                Assert.Equal("internal Version-Info: 19.01", Frm.L_StartedAutoCADVersion.Text)
                Assert.Equal(State.isOK, Frm.TriState_AcadIsRunning.CurrentState)
                Assert.True(Frm.CMD_AcadCfg_ApplicationsToLoad_Start.Enabled)
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub CheckAllAndUncheckAllOnBothLists()
        WriteAcadModule("ModA")
        WriteAcadModule("ModB")
        WriteUpdateModule("ModA")
        WriteUpdateModule("ModB")
        StartAcad()
        Run(Sub(Frm)
                Connect(Frm)
                ' Both lists are checked: the configure list after connecting, and the update list
                ' after its page is in front.
                Frm.CMD_AcadCfg_UncheckAll.PerformClick()
                Assert.Empty(Frm.CHKLST_AcadCfg_ApplicationsToLoad.CheckedItems)
                Frm.CMD_AcadCfg_CheckAll.PerformClick()
                Assert.Equal(2, Frm.CHKLST_AcadCfg_ApplicationsToLoad.CheckedItems.Count)

                Frm.CMD_TORTERIOUpdate.PerformClick()
                Frm.CMD_TORTERIOUpdate_UnCheckAll.PerformClick()
                Assert.Empty(Frm.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.CheckedItems)
                Frm.CMD_TORTERIOUpdate_CheckAll.PerformClick()
                Assert.Equal(2, Frm.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.CheckedItems.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConfigureLoadsCheckedModulesAndUnloadsUncheckedOnes()
        WriteAcadModule("ModA")
        WriteAcadModule("ModB")
        StartAcad()
        Run(Sub(Frm)
                ' GetObject without a path returns the one application object kept by
                ' AcadGetObject, the same one the form connects to. Changes the form makes can
                ' therefore be read through Acad.
                Dim Acad As Object = AcadGetObject.GetObject(, "AutoCAD.Application")
                Connect(Frm)
                Frm.CMD_AcadCfg_ApplicationsToLoad_Start.PerformClick()
                Assert.Equal("AutoCAD/BricsCAD-Configuration finished", Frm.L_AcadCfgMessages.Text)
                ' Support path entries are joined with ";", so each can be checked on its own.
                Dim SupportPaths() As String = CStr(Acad.Preferences.Files.SupportPath).Split(";"c)
                Assert.Contains(BaseDir, SupportPaths)
                Assert.Contains(IO.Path.Combine(BaseDir, "ModA") & "\support", SupportPaths)
                ' Documents.Add gives a new document, but system variables are held by the
                ' application, so it reads the TRUSTEDPATHS the form set. BaseDir must be trusted
                ' with its subfolders.
                Assert.Contains(BaseDir & "\...", CStr(Acad.Documents.Add.GetVariable("TRUSTEDPATHS")).Split(";"c))
                Dim Groups = DirectCast(Acad.MenuGroups, IEnumerable).Cast(Of Object).Select(Function(g) CStr(g.Name))
                Assert.Contains("ModA", Groups)
                Assert.Contains("ModB", Groups)
                ' The .mnl is hidden only during each menu load and must be present again
                ' afterwards.
                Assert.True(IO.File.Exists(IO.Path.Combine(BaseDir, "ModA", "ModA.mnl")))

                ' The list items are the module folder paths.
                Dim ModB As Integer = Frm.CHKLST_AcadCfg_ApplicationsToLoad.Items.IndexOf(IO.Path.Combine(BaseDir, "ModB"))
                Frm.CHKLST_AcadCfg_ApplicationsToLoad.SetItemChecked(ModB, False)
                ' Running again with ModB unchecked unloads its menu group and leaves ModA's.
                Frm.CMD_AcadCfg_ApplicationsToLoad_Start.PerformClick()
                Groups = DirectCast(Acad.MenuGroups, IEnumerable).Cast(Of Object).Select(Function(g) CStr(g.Name))
                Assert.DoesNotContain("ModB", Groups)
                Assert.Contains("ModA", Groups)
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub AcadExitReconnects()
        WriteAcadModule("ModA")
        StartAcad()
        Run(Sub(Frm)
                Connect(Frm)
                Assert.Equal(1, Frm.CHKLST_AcadCfg_ApplicationsToLoad.Items.Count)
                StopAcad()
                ' Losing the session is noticed without any click, so the test polls until the
                ' state drops and a box is shown.
                WaitFor(Function() Frm.TriState_AcadIsRunning.CurrentState = State.isNotOK AndAlso Boxes.Count > 0)
                Assert.Equal(State.isNotOK, Frm.TriState_AcadIsRunning.CurrentState)
                Assert.Empty(Frm.CHKLST_AcadCfg_ApplicationsToLoad.Items)
                Assert.Contains("AutoCAD/BricsCAD is not running", Assert.Single(Boxes))
            End Sub)
    End Sub

    <Fact>
    Public Sub UpdatePageListsModulesWithUpdateInformation()
        ' Only folders with TORTERIO_UpdateParam.cfg are listed, so ModC, which has only a readme,
        ' is not. Every listed module starts checked.
        WriteUpdateModule("ModA")
        WriteUpdateModule("ModB")
        WriteFile("ModC/readme.txt", "no update information")
        Run(Sub(Frm)
                Frm.CMD_TORTERIOUpdate.PerformClick()
                Assert.Same(Frm.PAN_TORTERIOUpdate, PageInFront(Frm))
                ' Sorted, because only the set of names is checked, not their order.
                Assert.Equal({"ModA", "ModB"}, Frm.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.CheckedItems.Cast(Of String).OrderBy(Function(s) s))
            End Sub)
    End Sub

    <Fact>
    Public Sub StartUpdateRunsEachUpdaterThenItsRegistration()
        WriteUpdateModule("ModA")
        WriteUpdateModule("ModB")
        ' Only ModA gets a registration batch, and the update must still end without a box for
        ' ModB, which has none.
        WriteFile("ModA/TORTERIOWinReg.bat", "touch %1registered.txt")
        Run(Sub(Frm)
                Frm.CMD_TORTERIOUpdate.PerformClick()
                Frm.CMD_TORTERIOUpdate_Start.PerformClick()
                Assert.Equal("Update selected modules finished", Frm.L_TORTERIOUpdate_Messages.Text)
                ' Each updater's Param is logged with %ISHAAB% turned into BaseDir & "\". The
                ' lines are sorted because the run order is not asserted.
                Assert.Equal({"-module ModA -base " & BaseDir & "\", "-module ModB -base " & BaseDir & "\"}, IO.File.ReadAllLines(UpdateLog).OrderBy(Function(s) s))
                ' The batch ran for ModA and created registered.txt in that module's folder.
                Assert.True(IO.File.Exists(IO.Path.Combine(BaseDir, "ModA", "registered.txt")))
                Assert.Empty(Boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub MessagesShowsTheNewOnesToBeShownInOneBox()
        Run(Sub(Frm)
                ' Taken first, so earlier messages in the shared log are left out of the box.
                Dim LastID As Long = TORTERIOMessaging.MessagesLastID
                TORTERIOMessaging.MessageAdd("first", "ShowTest")
                ' mtText messages are only traced, so this one does not move MessagesLastID and
                ' stays out of the box.
                TORTERIOMessaging.MessageAdd("logged only", "ShowTest", , TORTERIOMessaging.MsgTypes.mtText)
                ' The exception's message goes on its own line after "(ShowTest)".
                TORTERIOMessaging.MessageAdd("second", "ShowTest", New InvalidOperationException("inner"))
                ' Shows the two messages newer than LastID in one box, separated by a blank line.
                ' The icon is Exclamation, because neither message is Critical.
                TORTERIOMessaging.MessagesShow(LastID)
                Dim Box As String = Assert.Single(Boxes)
                Assert.Contains("first" & vbNewLine & "(ShowTest)", Box)
                Assert.Contains("second" & vbNewLine & "(ShowTest)" & vbNewLine & "inner", Box)
                Assert.DoesNotContain("logged only", Box)
            End Sub, WithForm:=False)
    End Sub
End Class
