' Shows one of three states in Label1, each as one character of pStateChar with its own colour.
Option Strict On
Option Explicit On

Public Class UC_ImgTriState
    Dim pState As State = UC_ImgTriState.State.isUnknown
    Const pStateChar As String = "FCD"
    Public Enum State
        isUnknown = 0
        isOK = 1
        isNotOK = 2
    End Enum
    Public Property CurrentState As State
        Get
            Return pState
        End Get
        Set(value As State)
            pState = value
            ' isUnknown, isOK and isNotOK take the first, second and third character of
            ' pStateChar, shown in yellow, green and red.
            Select Case pState
                Case UC_ImgTriState.State.isUnknown
                    Label1.Text = Mid(pStateChar, 1, 1)
                    Label1.ForeColor = Color.Yellow
                Case UC_ImgTriState.State.isOK
                    Label1.Text = Mid(pStateChar, 2, 1)
                    Label1.ForeColor = Color.Green
                Case UC_ImgTriState.State.isNotOK
                    Label1.Text = Mid(pStateChar, 3, 1)
                    Label1.ForeColor = Color.Red
            End Select
        End Set
    End Property
End Class
