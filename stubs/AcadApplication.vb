' Stand-in for AutoCAD/BricsCAD's COM application (ProgId AutoCAD.Application), a CAD system these
' machines lack. Compiled into the program only where the OS is not Windows, with the members the
' program calls. It keeps its state while the program runs and prints each change it receives.
' Its release comes from the environment variable ACAD_STUB_VERSION (default "19.1s (LMS Tech)").

<System.Runtime.InteropServices.ProgId("AutoCAD.Application")>
Public Class AcadApplication
    Private pVariables As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public ReadOnly Property Version As String
        Get
            Dim Ver As String = Environment.GetEnvironmentVariable("ACAD_STUB_VERSION")
            If String.IsNullOrEmpty(Ver) Then Ver = "19.1s (LMS Tech)"
            Return Ver
        End Get
    End Property

    Public ReadOnly Property Preferences As New AcadPreferences
    Public ReadOnly Property Documents As New AcadDocuments(Me)
    Public ReadOnly Property MenuGroups As New AcadMenuGroups
    Public ReadOnly Property ActiveDocument As New AcadDocument(Me, "Drawing1.dwg")

    Friend Function GetVariable(ByVal Name As String) As Object
        If pVariables.ContainsKey(Name) Then Return pVariables(Name)
        Return ""
    End Function

    Friend Sub SetVariable(ByVal Name As String, ByVal Value As Object)
        pVariables(Name) = CStr(Value)
        Console.WriteLine("AutoCAD stand-in: " & Name.ToUpper & " = " & CStr(Value))
    End Sub
End Class

Public Class AcadPreferences
    Public ReadOnly Property Files As New AcadPreferencesFiles
End Class

Public Class AcadPreferencesFiles
    Private pSupportPath As String = ""

    Public Property SupportPath As String
        Get
            Return pSupportPath
        End Get
        Set(value As String)
            pSupportPath = value
            Console.WriteLine("AutoCAD stand-in: support path = " & value)
        End Set
    End Property
End Class

Public Class AcadDocuments
    Private pApp As AcadApplication
    Private pCount As Integer = 1

    Friend Sub New(ByVal App As AcadApplication)
        pApp = App
    End Sub

    Public Function Add() As AcadDocument
        pCount += 1
        Return New AcadDocument(pApp, "Drawing" & pCount & ".dwg")
    End Function
End Class

Public Class AcadDocument
    Private pApp As AcadApplication
    Private pName As String

    Friend Sub New(ByVal App As AcadApplication, ByVal Name As String)
        pApp = App
        pName = Name
    End Sub

    Public Function GetVariable(ByVal Name As String) As Object
        Return pApp.GetVariable(Name)
    End Function

    Public Sub SetVariable(ByVal Name As String, ByVal Value As Object)
        pApp.SetVariable(Name, Value)
    End Sub

    Public Sub Close(Optional ByVal SaveChanges As Boolean = True)
        Console.WriteLine("AutoCAD stand-in: " & pName & " closed")
    End Sub

    ''' <summary>
    ''' Runs the command line as typed, each vbCr an Enter: "_menuunload" takes a group name, any other
    ''' word is a system variable that takes a value.
    ''' </summary>
    Public Sub SendCommand(ByVal Command As String)
        Dim Words() As String = Command.TrimEnd(vbCr(0)).Split(vbCr(0))
        For i As Integer = 0 To Words.GetUpperBound(0) - 1 Step 2
            If Words(i).ToUpper = "_MENUUNLOAD" Then
                pApp.MenuGroups.Unload(Words(i + 1))
            Else
                pApp.SetVariable(Words(i), Words(i + 1))
            End If
        Next
    End Sub
End Class

Public Class AcadMenuGroups
    Implements IEnumerable

    Private pGroups As New List(Of AcadMenuGroup)

    Public ReadOnly Property Count As Integer
        Get
            Return pGroups.Count
        End Get
    End Property

    ''' <summary>
    ''' Adds a group named after the menu file.
    ''' </summary>
    Public Function Load(ByVal MenuFileName As String) As AcadMenuGroup
        If Not IO.File.Exists(MenuFileName) Then Throw New IO.FileNotFoundException("Menu file not found", MenuFileName)
        Dim Group As New AcadMenuGroup(IO.Path.GetFileNameWithoutExtension(MenuFileName.Replace("\"c, "/"c)), MenuFileName)
        pGroups.Add(Group)
        Console.WriteLine("AutoCAD stand-in: menu group " & Group.Name & " loaded from " & MenuFileName)
        ' AutoCAD also runs the .mnl of the same name beside the menu file.
        Dim Mnl As String = IO.Path.ChangeExtension(MenuFileName, ".mnl")
        If IO.File.Exists(Mnl) Then Console.WriteLine("AutoCAD stand-in: " & Mnl & " run")
        Return Group
    End Function

    Friend Sub Unload(ByVal Name As String)
        If pGroups.RemoveAll(Function(g) g.Name.ToUpper = Name.ToUpper) > 0 Then Console.WriteLine("AutoCAD stand-in: menu group " & Name & " unloaded")
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return pGroups.ToArray.GetEnumerator
    End Function
End Class

Public Class AcadMenuGroup
    Public ReadOnly Property Name As String
    Public ReadOnly Property MenuFileName As String

    Friend Sub New(ByVal Name As String, ByVal MenuFileName As String)
        Me.Name = Name
        Me.MenuFileName = MenuFileName
    End Sub
End Class

''' <summary>
''' Stand-in for the runtime's GetObject, which under Mono raises error 429 whenever no path is
''' given. For AutoCAD.Application, with or without a release suffix, it returns the one running
''' application; everything else goes to the runtime's GetObject.
''' </summary>
Public Module AcadGetObject
    Private pRunningAcad As New AcadApplication

    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If String.IsNullOrEmpty(PathName) AndAlso [Class] IsNot Nothing AndAlso ([Class].ToUpper = "AUTOCAD.APPLICATION" OrElse [Class].ToUpper.StartsWith("AUTOCAD.APPLICATION.")) Then Return pRunningAcad
        Return Interaction.GetObject(PathName, [Class])
    End Function
End Module
