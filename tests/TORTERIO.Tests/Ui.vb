Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: the folders the program expects around it, the AutoCAD stand-in process, F_Main
''' driven on a UI thread of its own, and the message boxes it shows, answered as they come up.
''' </summary>
Friend Module Ui
    Friend ReadOnly ExeDir As String = TORTERIO.My.Application.Info.DirectoryPath
    Friend ReadOnly BaseDir As String = IO.Path.GetDirectoryName(ExeDir)
    Friend ReadOnly UpdateLog As String = IO.Path.Combine(BaseDir, "TORTERIO_Update", "TORTERIO_Update.log")

    ''' <summary>The texts and alert types of the boxes shown during the last Run.</summary>
    Friend Boxes As New List(Of String)
    Friend BoxTypes As New List(Of String)
    ''' <summary>The answers to give, in turn; OK where none is left.</summary>
    Friend Answers As New Queue(Of DialogResult)

    ''' <summary>
    ''' The tree as installed: JalvoDor (the tests), TORTERIO_Update with the updater stand-in, no
    ''' modules; no AutoCAD running, language English, the stand-in's default release.
    ''' </summary>
    Friend Sub ResetTree()
        StopAcad()
        For Each Dir As String In IO.Directory.GetDirectories(BaseDir)
            If Dir <> ExeDir Then IO.Directory.Delete(Dir, True)
        Next
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(UpdateLog))
        IO.File.Copy(IO.Path.Combine(ExeDir, "TORTERIO_Update.exe"), IO.Path.Combine(BaseDir, "TORTERIO_Update", "TORTERIO_Update.exe"))
        TORTERIO.My.Settings.TORTERIOAppLanguage = "en-US"
        Environment.SetEnvironmentVariable("ACAD_STUB_VERSION", Nothing)
    End Sub

    ''' <summary>Writes a file below BaseDir, lines joined with CR LF as on Windows.</summary>
    Friend Function WriteFile(ByVal RelativeName As String, ParamArray Lines() As String) As String
        Dim FullName As String = IO.Path.Combine(BaseDir, RelativeName)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FullName))
        IO.File.WriteAllText(FullName, String.Join(vbCrLf, Lines))
        Return FullName
    End Function

    Friend Sub StartAcad()
        Dim Count As Integer = Process.GetProcessesByName("acad").Length
        Process.Start("/bin/sh", IO.Path.Combine(ExeDir, "acad.sh"))
        WaitFor(Function() Process.GetProcessesByName("acad").Length > Count)
    End Sub

    Friend Sub StopAcad()
        For Each P As Process In Process.GetProcessesByName("acad")
            P.Kill()
            P.WaitForExit()
        Next
    End Sub

    ''' <summary>Keeps the UI thread's messages going until Condition holds (10 s at most).</summary>
    Friend Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim Deadline As Date = Now.AddSeconds(10)
        Do Until Condition() OrElse Now > Deadline
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Runs Test on a UI thread of its own, with F_Main created and shown (unless WithForm is False)
    ''' as the program starts it, and closes it afterwards.
    ''' </summary>
    Friend Sub Run(ByVal Test As Action(Of TORTERIO.F_Main), Optional ByVal WithForm As Boolean = True)
        Dim Failure As Exception = Nothing
        Boxes.Clear()
        BoxTypes.Clear()

        Dim UiThread As New Thread(
            Sub()
                Dim Frm As TORTERIO.F_Main = Nothing
                Dim BoxTimer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler BoxTimer.Tick, AddressOf AnswerBoxes
                BoxTimer.Start()
                Try
                    If WithForm Then
                        Frm = New TORTERIO.F_Main
                        Frm.Show()
                        Application.DoEvents()
                    End If
                    Test(Frm)
                Catch ex As Exception
                    Failure = ex
                Finally
                    ' An AutoCAD still connected ends while the form lives, so that its exit event
                    ' reaches this form and not a disposed one later.
                    If Frm IsNot Nothing AndAlso Frm.TriState_AcadIsRunning.CurrentState = TORTERIO.UC_ImgTriState.State.isOK Then
                        StopAcad()
                        WaitFor(Function() Frm.TriState_AcadIsRunning.CurrentState <> TORTERIO.UC_ImgTriState.State.isOK)
                    End If
                    BoxTimer.Dispose()
                    If Frm IsNot Nothing AndAlso Not Frm.IsDisposed Then Frm.Dispose()
                End Try
            End Sub)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        If Not UiThread.Join(60000) Then Throw New TimeoutException("UI thread hangs")
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each Box As Form In Application.OpenForms.Cast(Of Form).ToArray
            Dim Text As FieldInfo = Box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If Text IsNot Nothing AndAlso Box.Tag Is Nothing Then
                Box.Tag = "answered"
                Boxes.Add(CStr(Text.GetValue(Box)))
                BoxTypes.Add(Box.GetType.GetField("alert_type", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box).ToString)
                Box.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
            End If
        Next
    End Sub

    ''' <summary>Calls a member that F_Main or one of its classes keeps private.</summary>
    Friend Function CallPrivate(ByVal Target As Object, ByVal Name As String, ParamArray Args() As Object) As Object
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
        Dim TargetType As Type = If(TypeOf Target Is Type, DirectCast(Target, Type), Target.GetType)
        Dim Member As MemberInfo = TargetType.GetMember(Name, Flags)(0)
        If TypeOf Member Is PropertyInfo Then Return DirectCast(Member, PropertyInfo).GetValue(Target)
        Return DirectCast(Member, MethodInfo).Invoke(If(TypeOf Target Is Type, Nothing, Target), Args)
    End Function

    ''' <summary>The page in front: the one BringToFront put first among PAN_SubMain's children.</summary>
    Friend Function PageInFront(ByVal Frm As TORTERIO.F_Main) As Control
        Return Frm.PAN_SubMain.Controls(0)
    End Function
End Module
