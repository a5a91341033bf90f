Namespace TORTERIOTools

    Public Class TORTERIOString

        ''' <summary>
        ''' The Index-th part (0 the first) of Text split at Separator; "" past the last part.
        ''' </summary>
        Public Shared Function TORTERIO_StringPart(ByVal Text As String, ByVal Index As Integer, ByVal Separator As String) As String
            Dim Parts() As String = Split(Text, Separator)

            If Index >= 0 AndAlso Index <= Parts.GetUpperBound(0) Then Return Parts(Index)
            Return ""
        End Function

    End Class

End Namespace
