Namespace TORTERIOTools

    ''' <summary>
    ''' The program's message log. Every message gets the next number; Warning and Critical ones are
    ''' to be shown by MessagesShow, mtText ones are only written to the trace.
    ''' </summary>
    Public Class TORTERIOMessaging

        Public Enum MsgTypes
            Warning
            Critical
            mtText
        End Enum

        Private Class Message
            Friend ID As Long
            Friend Type As MsgTypes
            Friend Text As String
        End Class

        Private Shared pMessages As New List(Of Message)
        Private Shared pLastID As Long = 0

        ''' <summary>
        ''' The number of the newest message that is to be shown (mtText messages do not count).
        ''' </summary>
        Public Shared ReadOnly Property MessagesLastID As Long
            Get
                Return pLastID
            End Get
        End Property

        ''' <summary>
        ''' ShowStackTrace adds the exception's stack trace to the message, AdditionalInfo a further
        ''' line below it.
        ''' </summary>
        Public Shared Sub MessageAdd(ByVal Message As String, ByVal Source As String, Optional ByVal Ex As Exception = Nothing, Optional ByVal MsgType As MsgTypes = MsgTypes.Warning, Optional ByVal ShowStackTrace As Boolean = False, Optional ByVal AdditionalInfo As String = Nothing)
            Dim Msg As New Message With {.ID = pMessages.Count + 1, .Type = MsgType}

            Msg.Text = Message & vbNewLine & "(" & Source & ")"
            If Ex IsNot Nothing Then
                Msg.Text &= vbNewLine & Ex.Message
                If ShowStackTrace Then Msg.Text &= vbNewLine & Ex.StackTrace
            End If
            If AdditionalInfo IsNot Nothing AndAlso AdditionalInfo.Length > 0 Then Msg.Text &= vbNewLine & AdditionalInfo

            pMessages.Add(Msg)
            If MsgType <> MsgTypes.mtText Then pLastID = Msg.ID

            Trace.WriteLine(Msg.ID & " " & MsgType.ToString & ": " & Msg.Text.Replace(vbNewLine, " | "))
        End Sub

        ''' <summary>
        ''' Shows every message to be shown that came after FromID in one message box; its icon
        ''' follows the gravest type.
        ''' </summary>
        Public Shared Sub MessagesShow(ByVal FromID As Long)
            Dim Text As String = ""
            Dim Style As MsgBoxStyle = MsgBoxStyle.Exclamation

            For Each Msg As Message In pMessages
                If Msg.ID > FromID AndAlso Msg.Type <> MsgTypes.mtText Then
                    If Text.Length > 0 Then Text &= vbNewLine & vbNewLine
                    Text &= Msg.Text
                    If Msg.Type = MsgTypes.Critical Then Style = MsgBoxStyle.Critical
                End If
            Next

            If Text.Length > 0 Then MsgBox(Text, Style)
        End Sub

    End Class

End Namespace
