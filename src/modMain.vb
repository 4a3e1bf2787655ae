Imports System.IO

''' <summary>
''' The routines behind the add-in's menu items and shortcuts, and the values the library classes
''' hand back through it.
''' </summary>
Module modMain

    ''' <summary>The code and note of the snippet last read by clsCode.Retrieve_Code_Text.</summary>
    Public CodeString As String = String.Empty
    Public NoteString As String = String.Empty
    ''' <summary>Set by clsVBACode.Delete_SubGroup when snippets still use the sub group.</summary>
    Public Status As Boolean = False

    ''' <summary>The four main groups of the code library, as oConBtn_Click passes them.</summary>
    Public ReadOnly MainGroups As String() = {"Snippet Code", "SQL Queries", "Procedures", "Modules"}

    ''' <summary>An information box under the add-in's title; the forms use it too.</summary>
    Friend Sub Show_Message(ByVal Text As String)
        MessageBox.Show(Text, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Show_Copy_Code(ByVal MainGroup As String, ByVal Name As String, ByVal Code As String)
        Using frm As New frmCopyCode
            frm.lblMainGroup.Text = MainGroup
            frm.txtAlias.Text = Name
            frm.txtCode.Text = Code
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>Copies the text selected in the active code pane into the library.</summary>
    Public Sub Retrieve_Snippet_Code_SQL(ByVal App As Excel._Application, ByVal MainGroup As String)
        Dim StartLine, StartColumn, EndLine, EndColumn As Integer
        App.VBE.ActiveCodePane.GetSelection(StartLine, StartColumn, EndLine, EndColumn)
        If StartLine = EndLine And StartColumn = EndColumn Then
            Show_Message("Select the code to copy first.")
            Exit Sub
        End If
        Dim Lines As String() = Split(App.VBE.ActiveCodePane.CodeModule.Lines(StartLine, EndLine - StartLine + 1), vbCrLf)
        ' The end column is where the selection stops, so the last line keeps what stands before it.
        Lines(Lines.Length - 1) = Left(Lines(Lines.Length - 1), EndColumn - 1)
        Lines(0) = Mid(Lines(0), StartColumn)
        Show_Copy_Code(MainGroup, String.Empty, Join(Lines, vbCrLf))
    End Sub

    ''' <summary>Copies the procedure that holds the cursor into the library.</summary>
    Public Sub Retrieve_Procedure(ByVal App As Excel._Application)
        Dim StartLine, StartColumn, EndLine, EndColumn As Integer
        Dim Kind As VBIDE.vbext_ProcKind
        Dim CM As VBIDE.CodeModule = App.VBE.ActiveCodePane.CodeModule
        App.VBE.ActiveCodePane.GetSelection(StartLine, StartColumn, EndLine, EndColumn)
        Dim Name As String = CM.ProcOfLine(StartLine, Kind)
        If Name = String.Empty Then
            Show_Message("Place the cursor in a procedure first.")
            Exit Sub
        End If
        Show_Copy_Code("Procedures", Name, CM.Lines(CM.ProcStartLine(Name, Kind), CM.ProcCountLines(Name, Kind)))
    End Sub

    ''' <summary>Copies the whole active module into the library.</summary>
    Public Sub Retrieve_Module(ByVal App As Excel._Application)
        Dim CM As VBIDE.CodeModule = App.VBE.ActiveCodePane.CodeModule
        If CM.CountOfLines = 0 Then
            Show_Message("The module is empty.")
            Exit Sub
        End If
        Show_Copy_Code("Modules", CM.Parent.Name, CM.Lines(1, CM.CountOfLines))
    End Sub

    Public Sub Show_Insert_Code(ByVal MainGroup As String)
        Using frm As New frmInsert
            frm.MainGroup = MainGroup
            frm.ShowDialog()
        End Using
    End Sub

    Public Sub Show_Code_Library()
        Using frm As New frmCodeLibrary
            frm.ShowDialog()
        End Using
    End Sub

    Public Sub Show_Search()
        Using frm As New frmSearch
            frm.ShowDialog()
        End Using
    End Sub

    Public Sub Show_Display_Settings_VBA()
        Using frm As New frmSettings
            frm.ShowDialog()
        End Using
    End Sub

    Public Sub Show_Batch()
        Using frm As New frmBatch
            frm.ShowDialog()
        End Using
    End Sub

    Public Sub Wizard_NET_Connection()
        Using frm As New frmNETWizard
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>Builds an OLE DB connection string with the Data Link dialog and stores it.</summary>
    Public Sub Wizard_DataLink_Connection()
        Dim Link As Object = CreateObject("DataLinks").PromptNew()
        If Link Is Nothing Then Exit Sub
        Dim Name As String = InputBox("Enter an alias for the connection:", My.Application.Info.Title)
        If Name = String.Empty Then Exit Sub
        Save_Connection(Name, Link.ConnectionString)
    End Sub

    ''' <summary>Stores the connection under the alias, with the alias rules of frmConnection.</summary>
    Public Sub Save_Connection(ByVal Name As String, ByVal Con As String)
        Dim m_Illegal As String = " !@#$%^&*()/"""
        If Name.Trim() = String.Empty Then
            Show_Message("Enter an alias.")
        ElseIf Name.Length > 15 Then
            Show_Message("The name is too long.")
        ElseIf Name.IndexOfAny(m_Illegal.ToCharArray()) >= 0 Then
            Show_Message("Contains invalid character.")
        ElseIf clsConnection.Name_Exists(Name, Con) Then
            Show_Message("The alias " & Name & " is already in use.")
        Else
            Show_Message("The connection has been stored in the library.")
        End If
    End Sub

    Public Sub Show_Connections_Library()
        Using frm As New frmConnection
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>Moves Data.mdb to another folder and points the library there.</summary>
    Public Sub Show_Path()
        Using dlg As New FolderBrowserDialog
            dlg.Description = "Choose the new folder of the database."
            dlg.SelectedPath = My.Settings.DB
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            If File.Exists(Path.Combine(dlg.SelectedPath, "Data.mdb")) Then
                Show_Message("The folder already holds a Data.mdb; nothing has been moved.")
                Exit Sub
            End If
            File.Move(My.Settings.DB & "\Data.mdb", Path.Combine(dlg.SelectedPath, "Data.mdb"))
            Directory.CreateDirectory(Path.Combine(dlg.SelectedPath, "Compress"))
            My.Settings.DB = dlg.SelectedPath
            My.Settings.Save()
            Show_Message("The database has been moved to " & dlg.SelectedPath & ".")
        End Using
    End Sub

    ''' <summary>Shows the help file that lies beside the add-in's assembly.</summary>
    Public Sub View_Help(ByVal sPath As String)
        Help.ShowHelp(Nothing, Path.Combine(Path.GetDirectoryName(New Uri(sPath).LocalPath), "NET Co Library.chm"))
    End Sub

    ''' <summary>Opens the author's page; where the OS is Unix, through xdg-open.</summary>
    Public Sub Visit_Link()
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", "http://www.example.com/")
        Else
            Process.Start("http://www.example.com/")
        End If
    End Sub

    Public Sub Show_About()
        With My.Application.Info
            MessageBox.Show(.Title & " " & .Version.ToString() & vbNewLine & vbNewLine & .Description & vbNewLine & .Copyright,
                            .Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End With
    End Sub

End Module
