' The start: a small console program that plays Excel's part for the add-in. With /register or
' /unregister it does regasm's part; without, it loads the registered add-ins into a stand-in Excel
' and reads commands, one a line, from standard input.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module Program

    Private Const AddinsKey As String = "Software\Microsoft\Office\Excel\Addins"

    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: ExcelHost.exe <add-in dll> [/register | /unregister]")
            Return 2
        End If
        If args.Length > 1 Then
            Dim addin As Assembly = Assembly.LoadFrom(Path.GetFullPath(args(0)))
            Dim attribute As Type = If(args(1).ToLower() = "/unregister", GetType(ComUnregisterFunctionAttribute), GetType(ComRegisterFunctionAttribute))
            For Each t As Type In addin.GetExportedTypes()
                For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
                    ' Only the type's methods marked with the attribute are called, with the type
                    ' as argument. Regasm also writes the class's COM registration (CLSID and
                    ' ProgId) itself, which is not done here.
                    If m.IsDefined(attribute, False) Then m.Invoke(Nothing, {t})
                Next
            Next
            Console.WriteLine(If(attribute Is GetType(ComRegisterFunctionAttribute), "registered", "unregistered"))
            Return 0
        End If
        ' Excel is no managed program: the add-ins run in a domain of their own, with no entry assembly.
        AppDomain.CreateDomain("Excel").DoCallBack(AddressOf Run)
        Return 0
    End Function

    Private Sub Run()
        Dim app As New Excel._Application()
        Dim addins As New List(Of AddinExpress.MSO.ADXAddinModule)
        ' Only the current user's key is read, unlike Excel, which also loads add-ins listed under
        ' the machine key.
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(AddinsKey)
            For Each progId As String In If(key Is Nothing, New String() {}, key.GetSubKeyNames())
                ' Only add-ins with LoadBehavior 3 are connected, at start. Unlike in Excel, those
                ' set to load on demand are never loaded here.
                If CInt(key.OpenSubKey(progId).GetValue("LoadBehavior", 0)) = 3 Then
                    Dim module1 As AddinExpress.MSO.ADXAddinModule = CType(CreateObject(progId), AddinExpress.MSO.ADXAddinModule)
                    module1.OnConnection(app)
                    addins.Add(module1)
                    Console.WriteLine("loaded " & progId)
                End If
            Next
        End Using

        Dim pane As VBIDE.CodePane
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            Dim words As String() = line.Trim().Split({" "c}, 2)
            Dim rest As String = If(words.Length > 1, words(1).Trim(), String.Empty)
            pane = app.VBE.ActiveCodePane
            Select Case words(0).ToLower()
                Case "open"
                    If pane.CodeModule.CountOfLines > 0 Then pane.CodeModule.DeleteLines(1, pane.CodeModule.CountOfLines)
                    pane.CodeModule.AddFromString(File.ReadAllText(rest).TrimEnd(ControlChars.Cr, ControlChars.Lf))
                Case "select"
                    Dim n As String() = rest.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                    pane.SetSelection(CInt(n(0)), CInt(n(1)), CInt(n(2)), CInt(n(3)))
                Case "click"
                    Dim found As Boolean = False
                    For Each ctrl As Office.CommandBarControl In app.VBE.CommandBars.FindControls(Type:=Office.MsoControlType.msoControlButton)
                        If ctrl.Parameter = rest Then
                            CType(ctrl, Office.CommandBarButton).Execute()
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then Console.WriteLine("no button " & rest)
                Case "key"
                    If Not addins.Exists(Function(a) a.ProcessShortcut(rest)) Then Console.WriteLine("no shortcut " & rest)
                Case "menus"
                    For i As Integer = 1 To app.VBE.CommandBars.Count
                        If app.VBE.CommandBars(i).Controls.Count > 0 Then
                            Console.WriteLine("[" & i & "] " & app.VBE.CommandBars(i).Name)
                            PrintControls(app.VBE.CommandBars(i).Controls, "  ")
                        End If
                    Next
                Case "code"
                    For Each component As VBIDE.VBComponent In app.VBE.ActiveVBProject.VBComponents
                        Console.WriteLine(component.Name)
                        For i As Integer = 1 To component.CodeModule.CountOfLines
                            Console.WriteLine(i.ToString().PadLeft(4) & "  " & component.CodeModule.Lines(i, 1))
                        Next
                    Next
                Case "quit"
                    Exit While
                Case ""
                Case Else
                    Console.WriteLine("commands: open FILE, select L1 C1 L2 C2, click PARAMETER, key SHORTCUT, menus, code, quit")
            End Select
            ' Excel's message loop: a closed form leaves the screen at once.
            System.Windows.Forms.Application.DoEvents()
            line = Console.ReadLine()
        End While
        For Each module1 As AddinExpress.MSO.ADXAddinModule In addins
            module1.OnDisconnection()
        Next
    End Sub

    Private Sub PrintControls(ByVal controls As Office.CommandBarControls, ByVal indent As String)
        For Each ctrl As Office.CommandBarControl In controls
            Console.WriteLine(indent & ctrl.Caption & " | " & ctrl.Parameter & " | " & ctrl.Tag)
            If TypeOf ctrl Is Office.CommandBarPopup Then PrintControls(CType(ctrl, Office.CommandBarPopup).Controls, indent & "  ")
        Next
    End Sub

End Module
