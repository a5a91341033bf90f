Imports System.Reflection
Imports TORTERIO
Imports TORTERIO.TORTERIOTools
Imports State = TORTERIO.UC_ImgTriState.State

Public Class BasicOptionsAndUpdateTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from the installed tree with
    ''' no AutoCAD running and English as the language.
    ''' </summary>
    Public Sub New()
        ResetTree()
    End Sub

    <Fact>
    Public Sub PagesStayClosedUntilLanguageAndFolderAreOK()
        ' An empty language leaves the basic options not OK, which keeps the configuration and
        ' update pages locked.
        TORTERIO.My.Settings.TORTERIOAppLanguage = ""
        Run(Sub(Frm)
                Assert.False(Frm.CMD_AcadCfg.Enabled OrElse Frm.CMD_TORTERIOUpdate.Enabled)
                Assert.Equal(State.isNotOK, Frm.TriState_BasicOptions.CurrentState)
            End Sub)
    End Sub

    <Theory>
    <InlineData("TORTERIO_Update", "Folder TORTERIOAcadAppsBaseNET\TORTERIO_Update is missing")>
    <InlineData("JalvoDor_FileSystemTest.TXT", "Error during permission evaluation for the installation folder" & vbCrLf)>
    Public Sub FolderCheck_NamesWhatFails(ByVal Folder As String, ByVal Message As String)
        Run(Sub(Frm)
                Dim LastID As Long = TORTERIOMessaging.MessagesLastID
                Dim Dir As String = IO.Path.Combine(BaseDir, Folder)
                ' This flips the folder's state. TORTERIO_Update, present after ResetTree, is
                ' deleted, while a folder is created under the test file's name, which makes the
                ' permission evaluation fail.
                If IO.Directory.Exists(Dir) Then IO.Directory.Delete(Dir, True) Else IO.Directory.CreateDirectory(Dir)

                Assert.False(CallPrivate(Frm, "checkTORTERIOAcadAppsPath"))
                Assert.Equal(State.isNotOK, Frm.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.CurrentState)
                Assert.False(Frm.CMD_AcadCfg.Enabled)
                ' The check only queues its messages; showing them from LastID must give exactly
                ' one box naming the cause.
                TORTERIOMessaging.MessagesShow(LastID)
                Assert.StartsWith(Message, Assert.Single(Boxes))
            End Sub)
    End Sub

    Private Shared Function UpdateItem(ByVal CfgFile As String) As Object
        ' TORTERIOUpdateItem is a private type nested in F_Main, so it is built by reflection from
        ' the cfg path and BaseDir.
        Return Activator.CreateInstance(GetType(F_Main).GetNestedType("TORTERIOUpdateItem", BindingFlags.NonPublic), CfgFile, BaseDir)
    End Function

    <Fact>
    Public Sub UpdateItem_ReadsKeysAroundCommentsAndPutsTheBaseForISHAAB()
        ' Lines starting with # or ' are skipped and spaces around = are dropped. Name is the
        ' module folder, and %ISHAAB% becomes BaseDir with a trailing backslash.
        Dim Item As Object = UpdateItem(WriteFile("ModA/TORTERIO_UpdateParam.cfg", "#Param=commented", "'QuitAcConfNET", "UpdateExe = TORTERIO_Update\TORTERIO_Update.exe", "Param = -module ModA -base %ISHAAB%"))
        Assert.True(CallPrivate(Item, "IsOK"))
        Assert.False(CallPrivate(Item, "QuitAcConfNET"))
        Assert.Equal("ModA", CallPrivate(Item, "Name"))
        Assert.Equal("-module ModA -base " & BaseDir & "\", CallPrivate(Item, "Param"))
        ' A bare QuitAcConfNET line with no value is enough to set the flag.
        Assert.True(CallPrivate(UpdateItem(WriteFile("ModB/TORTERIO_UpdateParam.cfg", "UpdateExe=x", "Param=y", "QuitAcConfNET")), "QuitAcConfNET"))
    End Sub

    <Theory>
    <InlineData("UpdateExe=TORTERIO_Update\TORTERIO_Update.exe")>
    <InlineData("Param=-module ModA")>
    <InlineData(Nothing)>
    Public Sub UpdateItem_IsOKOnlyWithFileUpdateExeAndParam(ByVal Line As String)
        Dim CfgFile As String = IO.Path.Combine(BaseDir, "ModA", "TORTERIO_UpdateParam.cfg")
        ' Nothing means there is no cfg at all; each other case holds only one of the two keys, so
        ' none of them may be OK.
        If Line IsNot Nothing Then WriteFile("ModA/TORTERIO_UpdateParam.cfg", Line)
        Assert.False(CallPrivate(UpdateItem(CfgFile), "IsOK"))
    End Sub

    <Fact>
    Public Sub StartUpdate_IsRefusedWhileAutoCADRuns()
        JobTests.WriteUpdateModule("ModA")
        StartAcad()
        Run(Sub(Frm)
                Frm.CMD_TORTERIOUpdate.PerformClick()
                Frm.CMD_TORTERIOUpdate_Start.PerformClick()
                Assert.StartsWith("There is at least one AutoCAD-session running", Assert.Single(Boxes))
                Assert.False(IO.File.Exists(UpdateLog))
            End Sub)
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, True)>
    <InlineData(DialogResult.No, False)>
    Public Sub StartUpdate_AsksWhetherToGoOnPastAnUnreadableCfg(ByVal Answer As DialogResult, ByVal Updated As Boolean)
        JobTests.WriteUpdateModule("ModA")
        ' ModC lacks Param, so evaluation fails and the program asks whether to go on; the queued
        ' answer decides whether the valid ModA update still runs.
        WriteFile("ModC/TORTERIO_UpdateParam.cfg", "UpdateExe=TORTERIO_Update\TORTERIO_Update.exe")
        Answers.Enqueue(Answer)
        Run(Sub(Frm)
                Frm.CMD_TORTERIOUpdate.PerformClick()
                Frm.CMD_TORTERIOUpdate_Start.PerformClick()
                Assert.Equal("Errors occured during evaluation of update-configfiles, proceed?", Boxes(0))
                Assert.Equal(Updated, IO.File.Exists(UpdateLog))
            End Sub)
    End Sub

    <Fact>
    Public Sub StartUpdate_RunsTheSelfUpdateLastWithoutWaitingAndCloses()
        JobTests.WriteUpdateModule("ModA")
        ' ModQ carries QuitAcConfNET and is started last without waiting. The form therefore
        ' hides, and the test polls for up to 10 s until the log holds both lines, ModA first.
        JobTests.WriteUpdateModule("ModQ", "QuitAcConfNET")
        Run(Sub(Frm)
                Frm.CMD_TORTERIOUpdate.PerformClick()
                Frm.CMD_TORTERIOUpdate_Start.PerformClick()
                Assert.Equal({"JalvoDor will be closed to finish the update-process"}, Boxes)
                Assert.False(Frm.Visible)
                WaitFor(Function() IO.File.ReadAllLines(UpdateLog).Length = 2)
                Assert.Equal({"-module ModA -base " & BaseDir & "\", "-module ModQ -base " & BaseDir & "\"}, IO.File.ReadAllLines(UpdateLog))
            End Sub)
    End Sub
End Class
