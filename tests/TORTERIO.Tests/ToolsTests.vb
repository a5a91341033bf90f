Imports TORTERIO
Imports TORTERIO.TORTERIOTools
Imports State = TORTERIO.UC_ImgTriState.State

Public Class ToolsTests
    <Fact>
    Public Sub Messaging_NumbersEveryMessageButOnlyShownOnesRaiseLastID()
        ' Every message takes a number, but only messages of the default type move MessagesLastID.
        ' If the first shown message is 5, the mtText one silently takes 6 and the next shown one
        ' becomes 7, which is LastID + 2.
        TORTERIOMessaging.MessageAdd("shown", "Tools")
        Dim LastID As Long = TORTERIOMessaging.MessagesLastID
        TORTERIOMessaging.MessageAdd("logged", "Tools", , TORTERIOMessaging.MsgTypes.mtText)
        Assert.Equal(LastID, TORTERIOMessaging.MessagesLastID)
        TORTERIOMessaging.MessageAdd("shown", "Tools")
        Assert.Equal(LastID + 2, TORTERIOMessaging.MessagesLastID)
    End Sub

    <Theory>
    <InlineData(TORTERIOMessaging.MsgTypes.Warning, "Warning")>
    <InlineData(TORTERIOMessaging.MsgTypes.Critical, "Error")>
    Public Sub Messaging_BoxIconFollowsTheGravestType(ByVal Gravest As TORTERIOMessaging.MsgTypes, ByVal Icon As String)
        ' Run without a form still gives an STA thread whose timer answers and records each box.
        Run(Sub()
                Dim LastID As Long = TORTERIOMessaging.MessagesLastID
                TORTERIOMessaging.MessageAdd("one", "Tools", , Gravest)
                TORTERIOMessaging.MessageAdd("two", "Tools", , TORTERIOMessaging.MsgTypes.Warning)
                ' Both messages added after LastID end up in one box, and its icon comes from the
                ' graver type: Warning with Warning gives Warning, Critical with Warning gives
                ' Error.
                TORTERIOMessaging.MessagesShow(LastID)
                Assert.Equal(Icon, Assert.Single(BoxTypes))
            End Sub, WithForm:=False)
    End Sub

    <Fact>
    Public Sub Messaging_AddsStackTraceAndInfoWhenAsked()
        Dim Ex As Exception = Nothing
        ' Throwing and catching fills StackTrace, which stays Nothing on an exception that was
        ' only constructed.
        Try
            Throw New InvalidOperationException("failed")
        Catch e As Exception
            Ex = e
        End Try
        Run(Sub()
                Dim LastID As Long = TORTERIOMessaging.MessagesLastID
                TORTERIOMessaging.MessageAdd("plain", "Tools", Ex)
                TORTERIOMessaging.MessagesShow(LastID)
                TORTERIOMessaging.MessageAdd("detailed", "Tools", Ex, TORTERIOMessaging.MsgTypes.Warning, True, "more info")
                ' The plain message moved LastID on by one, so showing from LastID + 1 puts only
                ' the detailed message into the second box.
                TORTERIOMessaging.MessagesShow(LastID + 1)
                Assert.Equal("plain" & vbNewLine & "(Tools)" & vbNewLine & "failed", Boxes(0))
                ' The box text is the message, the source in brackets and the exception message;
                ' the stack trace and the extra info follow only when the flag is True.
                Assert.Equal("detailed" & vbNewLine & "(Tools)" & vbNewLine & "failed" & vbNewLine & Ex.StackTrace & vbNewLine & "more info", Boxes(1))
            End Sub, WithForm:=False)
    End Sub

    <Theory>
    <InlineData(1, "b")>
    <InlineData(3, "")>
    Public Sub StringPart_GivesTheIndexedPartOrEmpty(ByVal Index As Integer, ByVal Part As String)
        ' Parts are counted from zero, so index 1 of a=b=c is b, while index 3 lies past the last
        ' part and yields an empty string instead of an error.
        Assert.Equal(Part, TORTERIOString.TORTERIO_StringPart("a=b=c", Index, "="))
    End Sub

    <Fact>
    Public Sub ResStrings_WithoutDatabaseKeepKeysAndControls()
        Dim Res As New TORTERIOResStrings
        ' Loading the resource database is expected to throw. Afterwards Res must still work
        ' without it, keeping control texts and tooltips and returning each key as its own string.
        Assert.ThrowsAny(Of Exception)(Sub() Res.setResDatabase(IO.Path.Combine(BaseDir, "resources", "res.mdb"), "de-AT", True))
        Using Frm As New Form, Tip As New ToolTip
            Dim Lbl As New Label With {.Text = "Select Language"}
            Frm.Controls.Add(Lbl)
            Tip.SetToolTip(Lbl, "Basic options for installation")
            Assert.True(Res.translateControls(Frm, {Tip}))
            Assert.Equal("Select Language", Lbl.Text)
            Assert.Equal("Basic options for installation", Tip.GetToolTip(Lbl))
        End Using
        Assert.Equal("Select Language", Res.getResStr("Select Language"))
    End Sub

    <Theory>
    <InlineData(State.isUnknown, "F", "Yellow")>
    <InlineData(State.isOK, "C", "Green")>
    <InlineData(State.isNotOK, "D", "Red")>
    Public Sub TriState_ShowsEachStateInItsColour(ByVal Value As State, ByVal Text As String, ByVal Colour As String)
        Using Indicator As New UC_ImgTriState
            Indicator.CurrentState = Value
            Assert.Equal(Text, Indicator.Label1.Text)
            Assert.Equal(Colour, Indicator.Label1.ForeColor.Name)
            ' An undefined value is stored as it is, but the label keeps the colour of the last
            ' known state.
            Indicator.CurrentState = CType(7, State)
            Assert.Equal(7, CInt(Indicator.CurrentState))
            Assert.Equal(Colour, Indicator.Label1.ForeColor.Name)
        End Using
    End Sub
End Class
