Imports System.Data.OleDb
Imports System.Runtime.CompilerServices

Namespace TORTERIOTools

    ''' <summary>
    ''' The program's texts in the chosen language, read from the resource database resources\res.mdb
    ''' (a Microsoft Access file) through the Access database engine by OLE DB. It holds one table:
    '''   ResStrings (ResKey TEXT, LanguageCode TEXT, ResText MEMO)
    ''' ResKey is the English text as the program uses it, and each row gives its text in one
    ''' language, for example ("Select Language", "de-AT", "Sprache wählen").
    ''' Without a database every key stands for itself, so the program shows its English texts.
    ''' </summary>
    Public Class TORTERIOResStrings

        Private pConnection As OleDbConnection = Nothing
        Private pTexts As New Dictionary(Of String, String)
        Private pKeyIsDefaultText As Boolean = True

        ' The text each control had when it was first translated (its key) and the text put on it
        ' last; kept across instances, so a later language change can still go back to English.
        Private Shared pControlTexts As New ConditionalWeakTable(Of Control, String())
        Private Shared pToolTipKeys As New ConditionalWeakTable(Of ToolTip, Dictionary(Of Control, String))

        ''' <summary>
        ''' Opens the database and loads the texts of LanguageCode. KeyIsDefaultText says whether a
        ''' key without a text stands for itself (else it gives "").
        ''' </summary>
        Public Sub setResDatabase(ByVal ResDatabaseFullFileName As String, ByVal LanguageCode As String, ByVal KeyIsDefaultText As Boolean)
            myFinalize()
            pTexts.Clear()
            pKeyIsDefaultText = KeyIsDefaultText

            ' Mono's OleDbConnection throws in its constructor and again in its finalizer, which ends
            ' the program, so a connection is made only for a file that is there.
            If Not My.Computer.FileSystem.FileExists(ResDatabaseFullFileName) Then Throw New IO.FileNotFoundException("Resource database not found: " & ResDatabaseFullFileName)
            Dim Connection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ResDatabaseFullFileName)
            Connection.Open()
            pConnection = Connection

            Using Cmd As New OleDbCommand("SELECT ResKey, ResText FROM ResStrings WHERE LanguageCode = ?", pConnection)
                Cmd.Parameters.AddWithValue("LanguageCode", LanguageCode)
                Using Reader As OleDbDataReader = Cmd.ExecuteReader()
                    While Reader.Read()
                        If Not Reader.IsDBNull(0) AndAlso Not Reader.IsDBNull(1) Then pTexts(Reader.GetString(0)) = Reader.GetString(1)
                    End While
                End Using
            End Using
        End Sub

        Public Function getResStr(ByVal Key As String) As String
            If pTexts.ContainsKey(Key) Then Return pTexts(Key)
            If pConnection Is Nothing OrElse pKeyIsDefaultText Then Return Key
            Return ""
        End Function

        ''' <summary>
        ''' Puts the loaded texts on every control of the form, nested ones included, and on their
        ''' tooltips. A text that the program or the user has put on a control since is left alone.
        ''' With no database loaded nothing changes.
        ''' </summary>
        Public Function translateControls(ByVal Frm As Form, ByVal ToolTips() As ToolTip) As Boolean
            If pConnection IsNot Nothing Then translateControl(Frm, ToolTips)
            Return True
        End Function

        Private Sub translateControl(ByVal Ctrl As Control, ByVal ToolTips() As ToolTip)
            Dim Texts() As String = pControlTexts.GetValue(Ctrl, Function(c) New String() {c.Text, c.Text})
            If Texts(0).Length > 0 AndAlso (Ctrl.Text = Texts(1) OrElse Ctrl.Text = Texts(0)) Then
                Texts(1) = getResStr(Texts(0))
                Ctrl.Text = Texts(1)
            End If

            For Each Tip As ToolTip In ToolTips
                Dim Keys As Dictionary(Of Control, String) = pToolTipKeys.GetOrCreateValue(Tip)
                If Not Keys.ContainsKey(Ctrl) Then Keys(Ctrl) = Tip.GetToolTip(Ctrl)
                If Keys(Ctrl).Length > 0 Then Tip.SetToolTip(Ctrl, getResStr(Keys(Ctrl)))
            Next

            For Each Child As Control In Ctrl.Controls
                translateControl(Child, ToolTips)
            Next
        End Sub

        Public Sub myFinalize()
            If pConnection IsNot Nothing Then
                pConnection.Close()
                pConnection = Nothing
            End If
        End Sub

    End Class

End Namespace
