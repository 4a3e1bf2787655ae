' Stand-in for Excel's object model (Excel) and the Visual Basic Editor's (VBIDE), as far as the
' add-in reaches them. A module's text is a list of lines; procedures are found by their
' Sub/Function/Property line and the End line that closes them.
Imports System.Text.RegularExpressions

Namespace Excel

    ''' <summary>A new application: its VBE has 14 bars and one project whose empty Module1 is active.</summary>
    Public Class _Application
        ''' <summary>
        ''' VBE is always reachable here, unlike Excel, which raises an error when access to the VBA
        ''' project object model is not trusted.
        ''' </summary>
        Public ReadOnly Property VBE As New VBIDE.VBE()
    End Class

End Namespace

Namespace VBIDE

    Public Enum vbext_ComponentType
        vbext_ct_StdModule = 1
    End Enum

    Public Enum vbext_ProcKind
        vbext_pk_Proc = 0
        vbext_pk_Let = 1
        vbext_pk_Set = 2
        vbext_pk_Get = 3
    End Enum

    Public Class VBE
        Public Sub New()
            Dim names As New List(Of String)({"Menu Bar", "Standard", "Edit", "Debug", "UserForm", "Document", "Project Window", "Project Window (Break)",
                                              "Code Window", "Code Window (Break)", "Watch Window", "Immediate Window", "Locals Window", "Project Window Insert"})
            CommandBars = New Office.CommandBars(names)
            ActiveVBProject = New VBProject()
            ActiveCodePane = ActiveVBProject.VBComponents.Add(vbext_ComponentType.vbext_ct_StdModule).CodeModule.CodePane
        End Sub

        Public ReadOnly Property CommandBars As Office.CommandBars
        Public ReadOnly Property ActiveVBProject As VBProject
        Public Property ActiveCodePane As CodePane
    End Class

    Public Class VBProject
        Public ReadOnly Property VBComponents As New VBComponents()
    End Class

    Public Class VBComponents
        Implements IEnumerable

        Private ReadOnly m_Items As New List(Of VBComponent)

        ''' <summary>Adds a standard module named ModuleN, N the first number not taken.</summary>
        Public Function Add(ByVal ComponentType As vbext_ComponentType) As VBComponent
            Dim n As Integer = 1
            While m_Items.Exists(Function(c) c.Name = "Module" & n)
                n += 1
            End While
            Dim component As New VBComponent("Module" & n)
            m_Items.Add(component)
            Return component
        End Function

        ''' <summary>
        ''' Only a 1-based number selects a component, unlike the VBE, whose Item also takes a
        ''' component's name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As VBComponent
            Get
                Return m_Items(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator()
        End Function
    End Class

    Public Class VBComponent
        Public Sub New(ByVal name As String)
            Me.Name = name
            CodeModule = New CodeModule(Me)
        End Sub

        Public Property Name As String
        Public ReadOnly Property CodeModule As CodeModule
    End Class

    Public Class CodePane
        Private m_Selection As Integer() = {1, 1, 1, 1}

        Public Sub New(ByVal module1 As CodeModule)
            CodeModule = module1
        End Sub

        Public ReadOnly Property CodeModule As CodeModule

        Public Sub GetSelection(ByRef StartLine As Integer, ByRef StartColumn As Integer, ByRef EndLine As Integer, ByRef EndColumn As Integer)
            StartLine = m_Selection(0) : StartColumn = m_Selection(1) : EndLine = m_Selection(2) : EndColumn = m_Selection(3)
        End Sub

        Public Sub SetSelection(ByVal StartLine As Integer, ByVal StartColumn As Integer, ByVal EndLine As Integer, ByVal EndColumn As Integer)
            m_Selection = {StartLine, StartColumn, EndLine, EndColumn}
        End Sub
    End Class

    Public Class CodeModule
        Private ReadOnly m_Lines As New List(Of String)
        Private Shared ReadOnly ProcLine As New Regex("^\s*(?:(?:Public|Private|Friend|Static)\s+)*(Sub|Function|Property\s+(Get|Let|Set))\s+(\w+)", RegexOptions.IgnoreCase)

        Public Sub New(ByVal parent As VBComponent)
            Me.Parent = parent
            CodePane = New CodePane(Me)
        End Sub

        Public ReadOnly Property Parent As VBComponent
        Public ReadOnly Property CodePane As CodePane

        Public ReadOnly Property CountOfLines As Integer
            Get
                Return m_Lines.Count
            End Get
        End Property

        ''' <summary>Count lines from StartLine, joined by vbCrLf.</summary>
        Public ReadOnly Property Lines(ByVal StartLine As Integer, ByVal Count As Integer) As String
            Get
                Return String.Join(vbCrLf, m_Lines.GetRange(StartLine - 1, Count))
            End Get
        End Property

        Public Sub InsertLines(ByVal Line As Integer, ByVal Code As String)
            m_Lines.InsertRange(Math.Min(Line, m_Lines.Count + 1) - 1, Split(Code.Replace(vbCrLf, vbLf), vbLf))
        End Sub

        Public Sub AddFromString(ByVal Code As String)
            InsertLines(m_Lines.Count + 1, Code)
        End Sub

        Public Sub DeleteLines(ByVal StartLine As Integer, Optional ByVal Count As Integer = 1)
            m_Lines.RemoveRange(StartLine - 1, Count)
        End Sub

        ''' <summary>The procedure holding the line: its first line, last line, name and kind; Nothing outside all.</summary>
        Private Function FindProc(ByVal Line As Integer) As Tuple(Of Integer, Integer, String, vbext_ProcKind)
            For i As Integer = Math.Min(Line, m_Lines.Count) To 1 Step -1
                If i < Line AndAlso Regex.IsMatch(m_Lines(i - 1), "^\s*End\s+(Sub|Function|Property)\b", RegexOptions.IgnoreCase) Then Return Nothing
                Dim m As Match = ProcLine.Match(m_Lines(i - 1))
                If m.Success Then
                    For j As Integer = i To m_Lines.Count
                        If Regex.IsMatch(m_Lines(j - 1), "^\s*End\s+(Sub|Function|Property)\b", RegexOptions.IgnoreCase) Then
                            If j < Line Then Return Nothing
                            Dim kind As vbext_ProcKind = vbext_ProcKind.vbext_pk_Proc
                            Select Case m.Groups(2).Value.ToLower()
                                Case "get" : kind = vbext_ProcKind.vbext_pk_Get
                                Case "let" : kind = vbext_ProcKind.vbext_pk_Let
                                Case "set" : kind = vbext_ProcKind.vbext_pk_Set
                            End Select
                            Return Tuple.Create(i, j, m.Groups(3).Value, kind)
                        End If
                    Next
                    Return Nothing
                End If
            Next
            Return Nothing
        End Function

        Private Function FindProc(ByVal ProcName As String, ByVal ProcKind As vbext_ProcKind) As Tuple(Of Integer, Integer, String, vbext_ProcKind)
            For i As Integer = 1 To m_Lines.Count
                Dim proc As Tuple(Of Integer, Integer, String, vbext_ProcKind) = FindProc(i)
                If proc IsNot Nothing AndAlso String.Equals(proc.Item3, ProcName, StringComparison.OrdinalIgnoreCase) AndAlso proc.Item4 = ProcKind Then Return proc
            Next
            Throw New ArgumentException("Sub or Function not defined: " & ProcName)
        End Function

        ''' <summary>The name of the procedure that holds the line, or "" outside every procedure.</summary>
        Public Function ProcOfLine(ByVal Line As Integer, ByRef ProcKind As vbext_ProcKind) As String
            ' Lines between procedures give "" here, where the VBE counts the comment and blank
            ' lines above a procedure as part of that procedure.
            Dim proc As Tuple(Of Integer, Integer, String, vbext_ProcKind) = FindProc(Line)
            If proc Is Nothing Then Return String.Empty
            ProcKind = proc.Item4
            Return proc.Item3
        End Function

        ''' <summary>
        ''' This gives the declaration line, unlike the VBE, whose ProcStartLine starts at the
        ''' comment and blank lines above the declaration. An unknown name throws ArgumentException
        ''' here, where the VBE raises a COM error.
        ''' </summary>
        Public Function ProcStartLine(ByVal ProcName As String, ByVal ProcKind As vbext_ProcKind) As Integer
            Return FindProc(ProcName, ProcKind).Item1
        End Function

        ''' <summary>
        ''' This counts from the declaration through the End line only, while the VBE's count also
        ''' takes in the comment and blank lines above the declaration.
        ''' </summary>
        Public Function ProcCountLines(ByVal ProcName As String, ByVal ProcKind As vbext_ProcKind) As Integer
            Dim proc As Tuple(Of Integer, Integer, String, vbext_ProcKind) = FindProc(ProcName, ProcKind)
            Return proc.Item2 - proc.Item1 + 1
        End Function
    End Class

End Namespace
