Imports TORTERIO
Imports CfgFileInfo = TORTERIO.JalvoDor_GlobalLibFunctions.CfgFileInfo
Imports GlobalLib = TORTERIO.JalvoDor_GlobalLibFunctions

''' <summary>
''' AutoCAD's menu groups, recording whether the .mnl beside a menu was there when it was loaded;
''' Fail makes the load throw.
''' </summary>
Public Class MenuLoadRecorder
    Implements IEnumerable
    ''' <summary>
    ''' Counts the loads that went through. A load set to fail throws before the increment, so Count
    ''' stays 0.
    ''' </summary>
    Public Count As Integer
    ''' <summary>
    ''' Whether the .mnl beside the menu file existed at the moment of the last Load call. It is
    ''' checked before the failure, so it is recorded for both outcomes.
    ''' </summary>
    Public MnlAtLoad As Boolean
    Public Fail As Boolean

    Public Sub Load(ByVal MenuFileName As String)
        MnlAtLoad = IO.File.Exists(IO.Path.ChangeExtension(MenuFileName, ".mnl"))
        If Fail Then Throw New IO.IOException("menu not loaded")
        Count += 1
    End Sub

    ''' <summary>
    ''' Enumerating yields no groups, whatever Count says.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return New Object() {}.GetEnumerator
    End Function
End Class

''' <summary>An AutoCAD whose preferences cannot be reached.</summary>
Public Class AcadWithoutPreferences
    ''' <summary>
    ''' MenuGroups is a working AcadMenuGroups, so any menu load would show in Count. A Count of 0
    ''' proves that no menu was loaded.
    ''' </summary>
    Public ReadOnly MenuGroups As New AcadMenuGroups

    Public ReadOnly Property Preferences As Object
        Get
            ' Any read of Preferences throws, so setting a support path fails.
            Throw New InvalidOperationException("no preferences")
        End Get
    End Property
End Class

Public Class AcadTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so ResetTree runs before every one.
    ''' </summary>
    Public Sub New()
        ResetTree()
    End Sub

    Private Shared Function GroupNames(ByVal Acad As Object) As String()
        ' Reads MenuGroups and each group's Name late-bound, so it works on any object with those
        ' members. AcadMenuGroups enumerates a copy of its list.
        Return DirectCast(Acad.MenuGroups, IEnumerable).Cast(Of Object).Select(Function(g) CStr(g.Name)).ToArray
    End Function

    <Fact>
    Public Sub CfgFile_SkipsCommentsAndReadsEntriesRelativeToItsFolder()
        ' The lines starting with # and ' are skipped, so Commented.cuix is not loaded although it
        ' exists. The empty part of ";;", the absent Missing.cuix and the absent folder add
        ' nothing and put nothing in Msg.
        Dim Cfg As String = WriteFile("ModA/JalvoDor_19_01_x64.cfg", "#APPNAME=Commented", "'MENULOAD=Commented.cuix", "APPNAME=ModA", "MENULOAD=ModA.cuix;;Missing.cuix", "SUPPORTPATHADD=support;missing")
        WriteFile("ModA/ModA.cuix", "menu")
        WriteFile("ModA/Commented.cuix", "menu")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDir, "ModA", "support"))
        Dim Acad As New AcadApplication
        Dim Msg As String = ""

        ' The program joins the cfg's folder to the file name with a backslash (ConfigModule).
        Dim Info As New CfgFileInfo(IO.Path.Combine(BaseDir, "ModA") & "\JalvoDor_19_01_x64.cfg")
        Assert.True(Info.isOK)
        Assert.True(Info.doConfigInAcad(Acad, True, Msg))
        Assert.Equal("", Msg)
        ' The support path starts as "", yet the new folder is still joined with ";". So ""
        ' becomes ";" & ModA\support.
        Assert.Equal(";" & IO.Path.Combine(BaseDir, "ModA") & "\support", Acad.Preferences.Files.SupportPath)
        Assert.Equal({"ModA"}, GroupNames(Acad))
    End Sub

    ''' <summary>
    ''' A line without APPNAME, an empty value, or a space before "=" each leave isOK False, so the
    ''' key is not trimmed.
    ''' </summary>
    <Theory>
    <InlineData("APPDESCRIPTION=no name")>
    <InlineData("APPNAME=")>
    <InlineData("APPNAME =ModA")>
    Public Sub CfgFile_IsOKOnlyWithANonEmptyAppName(ByVal Line As String)
        ' WriteFile returns the full path of the file it wrote.
        Assert.False(New CfgFileInfo(WriteFile("ModA/JalvoDor_19_01_x64.cfg", Line)).isOK)
    End Sub

    <Fact>
    Public Sub CfgFile_AddsSupportPathsBeforeMenusAndStopsAtTheFirstFailure()
        WriteFile("ModA/ModA.cuix", "menu")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDir, "ModA", "support"))
        WriteFile("ModA/JalvoDor_19_01_x64.cfg", "APPNAME=ModA", "MENULOAD=ModA.cuix", "SUPPORTPATHADD=support")
        Dim Info As New CfgFileInfo(IO.Path.Combine(BaseDir, "ModA") & "\JalvoDor_19_01_x64.cfg")
        Dim Acad As New AcadWithoutPreferences
        Dim Msg As String = ""

        ' Support paths are set before any menu, and this failure ends the run. Msg gets only that
        ' one line, and MenuGroups.Count stays 0.
        Assert.False(Info.doConfigInAcad(Acad, True, Msg))
        Assert.Equal("Error setting support-path" & vbCrLf, Msg)
        Assert.Equal(0, Acad.MenuGroups.Count)

        ' Unchecked, only its menus are unloaded; the support path is not touched.
        Assert.True(Info.doConfigInAcad(Acad, False, Msg))
    End Sub

    <Fact>
    Public Sub ConfigModule_ReadsTheCfgOfReleaseAndBitness()
        WriteFile("ModA/JalvoDor_19_01_x64.cfg", "APPNAME=ModA")
        Dim ModA As String = IO.Path.Combine(BaseDir, "ModA")
        Dim Msg As String = ""

        ' The cfg looked up is JalvoDor_<major>_<minor><bitness>.cfg in the module folder. With
        ' bitness "" that is JalvoDor_19_01.cfg, which is absent, so the call fails and names that
        ' path.
        Assert.True(GlobalLib.ConfigModule(New AcadApplication, ModA, "19", "01", "_x64", True, Msg))
        Assert.False(GlobalLib.ConfigModule(New AcadApplication, ModA, "19", "01", "", True, Msg))
        Assert.Equal("Error handling Cfg-File '" & ModA & "\JalvoDor_19_01.cfg'" & vbCrLf, Msg)
    End Sub

    <Fact>
    Public Sub SupportPath_IsAddedUnlessTheWholeEntryIsThere()
        Dim Acad As New AcadApplication
        Acad.Preferences.Files.SupportPath = "C:\AB;C:\X\"
        ' "C:\A" is only a prefix of the entry "C:\AB", so it is appended.
        Assert.True(GlobalLib.addAcadSupportPath(Acad, "C:\A"))
        ' "c:\x" matches "C:\X\" despite the case and the trailing backslash, so nothing is added
        ' and the call still succeeds. "C:\AB\" in the next line works the same way.
        Assert.True(GlobalLib.addAcadSupportPath(Acad, "c:\x"))
        Assert.True(GlobalLib.addAcadSupportPath(Acad, "C:\AB\"))
        Assert.Equal("C:\AB;C:\X\;C:\A", Acad.Preferences.Files.SupportPath)
        Assert.False(GlobalLib.addAcadSupportPath(Nothing, "C:\A"))
    End Sub

    <Fact>
    Public Sub TrustedPath_AddsTheFolderWithItsSubfoldersOnce()
        Dim Acad As New AcadApplication
        ' TRUSTEDPATHS reads as "" at first, so the first call gives ";C:\Base\...". The second
        ' call, with a trailing backslash, finds the same folder and adds nothing.
        Assert.True(GlobalLib.addAcadTrustedPath(Acad, "C:\Base"))
        Assert.True(GlobalLib.addAcadTrustedPath(Acad, "C:\Base\"))
        Assert.Equal(";C:\Base\...", Acad.ActiveDocument.GetVariable("TRUSTEDPATHS"))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AddMenu_HidesTheMnlDuringTheLoadAndGivesItsNameBack(ByVal LoadFails As Boolean)
        WriteFile("ModA/ModA.cuix", "menu")
        Dim Mnl As String = WriteFile("ModA/ModA.mnl", "(princ)")
        ' An anonymous object with only MenuGroups, reached late-bound in place of an application.
        Dim Acad = New With {.MenuGroups = New MenuLoadRecorder With {.Fail = LoadFails}}

        ' addMenue returns True only when the load went through. The .mnl must be absent during
        ' the load and present again afterwards, even after a failed load.
        Assert.Equal(Not LoadFails, GlobalLib.addMenue(Acad, IO.Path.Combine(BaseDir, "ModA") & "\ModA.cuix"))
        Assert.False(Acad.MenuGroups.MnlAtLoad)
        Assert.True(IO.File.Exists(Mnl))
    End Sub

    <Fact>
    Public Sub ReleaseInfo_KeepsTheLeadingVersionAndPadsTheMinor()
        StartAcad()
        ' Version reads ACAD_STUB_VERSION on every access, so setting it after StartAcad still
        ' takes effect. "18.2x" yields major "18" and minor "2", padded to "02".
        Environment.SetEnvironmentVariable("ACAD_STUB_VERSION", "18.2x (LMS Tech)")
        Dim Major As String = "", Minor As String = ""
        Assert.True(GlobalLib.getAcadReleaseInfo(Process.GetProcessesByName("acad")(0), Major, Minor, False))
        Assert.Equal({"18", "02"}, {Major, Minor})
    End Sub

    <Theory>
    <InlineData(False, "Error")>
    <InlineData(True, "Warning")>
    Public Sub ReleaseInfo_WithoutMinorFailsWithAMessageOfTheAskedGravity(ByVal IgnoreCritical As Boolean, ByVal Icon As String)
        StartAcad()
        ' "20" has no minor part, so the call fails and logs a message.
        Environment.SetEnvironmentVariable("ACAD_STUB_VERSION", "20")
        Run(Sub()
                ' Taken before the call, so MessagesShow shows only what this call logged.
                Dim LastID As Long = TORTERIOTools.TORTERIOMessaging.MessagesLastID
                Assert.False(GlobalLib.getAcadReleaseInfo(Process.GetProcessesByName("acad")(0), "", "", IgnoreCritical))
                TORTERIOTools.TORTERIOMessaging.MessagesShow(LastID)
                Assert.Contains("Error accessing AutoCAD/BricsCAD via ActiveX", Assert.Single(Boxes))
                ' IgnoreCritical False logs a Critical message and True a Warning one, and the
                ' box's icon follows that type.
                Assert.Equal(Icon, Assert.Single(BoxTypes))
            End Sub, WithForm:=False)
    End Sub

    <Theory>
    <InlineData(0, "AutoCAD/BricsCAD is not running")>
    <InlineData(2, "more than one session of AutoCAD running")>
    <InlineData(1, "This version of AutoCAD is not supported by JalvoDor: '17.02'")>
    Public Sub Connect_SaysWhyItConnectsToNone(ByVal AcadCount As Integer, ByVal Message As String)
        JobTests.WriteAcadModule("ModA")
        ' "17.2s" turns into '17.02' in the one-session message, a release the program rejects.
        Environment.SetEnvironmentVariable("ACAD_STUB_VERSION", "17.2s (LMS Tech)")
        For i As Integer = 1 To AcadCount
            StartAcad()
        Next
        Run(Sub(Frm)
                JobTests.Connect(Frm)
                Assert.Contains(Message, Assert.Single(Boxes))
                ' In each case the module list stays empty and all three buttons stay disabled.
                Assert.Empty(Frm.CHKLST_AcadCfg_ApplicationsToLoad.Items)
                Assert.False(Frm.CMD_AcadCfg_ApplicationsToLoad_Start.Enabled OrElse Frm.CMD_AcadCfg_CheckAll.Enabled OrElse Frm.CMD_AcadCfg_UncheckAll.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Connect_OffTheConfigurePageOnlyLogs()
        Run(Sub(Frm)
                ' The connect button is clicked while the configure page is not in front, and then
                ' no box appears.
                Frm.CMD_AcadCfg_ConnectToAcad.PerformClick()
                Assert.Empty(Boxes)
            End Sub)
    End Sub
End Class
