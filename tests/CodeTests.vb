''' <summary>Copy, Insert, Code Library, Search, Settings and Batch Delete.</summary>
Public Class CodeTests

    ''' <summary>
    ''' Four lines. "Option Explicit" plus its CRLF is 17 characters, so Text.Substring(17) is the
    ''' Greet procedure alone, from "Sub Greet()" to "End Sub".
    ''' </summary>
    Private Const Text As String = "Option Explicit" & vbCrLf & "Sub Greet()" & vbCrLf & "  MsgBox ""Hi""" & vbCrLf & "End Sub"

    Private Shared Function Start(ByVal library As Library) As Host
        ' Gives Text a row under all four main groups and adds Math under Snippet Code only, so
        ' every form's sub group combo has Text to choose.
        library.Rows("INSERT INTO _SubGroups (Main_Groups, Sub_Groups) VALUES ('Snippet Code', 'Text'), ('SQL Queries', 'Text'), ('Procedures', 'Text'), ('Modules', 'Text'), ('Snippet Code', 'Math')")
        Dim host As New Host()
        ' Module1 now holds four lines, the third being the indented MsgBox call that the
        ' selection tests use.
        host.Module1.AddFromString(Text)
        Return host
    End Function

    ''' <summary>Clicks the button, fills in frmCopyCode for the sub group Text and saves; then presses OK on the messages.</summary>
    Private Shared Function Copy(ByVal host As Host, ByVal parameter As String, ByVal name As String, Optional ByVal messages As Integer = 1) As Answers
        ' Steps run in queue order: the Copy Code form first, then one OK per expected message
        ' box; a box that no step awaits times out and fails Check.
        Dim answers As New Answers()
        answers.Answer("Copy Code", Sub(f)
                                        ' A name of Nothing leaves the alias box as the form
                                        ' filled it, which the procedure and module copies rely on
                                        ' to store Greet and Module1.
                                        If name IsNot Nothing Then CType(f, BribeTo.frmCopyCode).txtAlias.Text = name
                                        CType(f, BribeTo.frmCopyCode).txtNote.Text = "a note"
                                        CType(f, BribeTo.frmCopyCode).cboSubGroup.Text = "Text"
                                        CType(f, BribeTo.frmCopyCode).btnSave.PerformClick()
                                        ' Save may already have closed the form; a form still
                                        ' open, as after a refused save, is closed here so Click
                                        ' can return.
                                        If f.Visible Then f.Close()
                                    End Sub)
        For i As Integer = 1 To messages
            answers.Press("OK")
        Next
        ' Click blocks while the modal form is up; the timer in Answers takes the queued steps
        ' meanwhile.
        host.Click(parameter)
        answers.Check()
        Return answers
    End Function

    <Theory>
    <InlineData("SNIPPET", "Snippet Code")>
    <InlineData("SQL", "SQL Queries")>
    Public Sub Copy_stores_the_selection_under_its_main_group(ByVal parameter As String, ByVal mainGroup As String)
        Dim library As New Library()
        Dim host As Host = Start(library)
        ' The third module line is two spaces then the 11 characters MsgBox "Hi". Columns 3 to 14
        ' skip the indent, so exactly that call is stored.
        host.App.VBE.ActiveCodePane.SetSelection(3, 3, 3, 14)
        Copy(host, parameter, "hi")
        ' Rows joins each row's fields with |, so one string stands for the whole stored snippet.
        Assert.Equal({mainGroup & "|Text|hi|a note|MsgBox ""Hi"""}, library.Rows("SELECT Main_Group, Sub_Group, Code_Name, Code_Note, Code_Text FROM _Code"))
    End Sub

    <Fact>
    Public Sub Copy_procedure_and_module_store_them_whole_under_their_names()
        Dim library As New Library()
        Dim host As Host = Start(library)
        ' An empty selection inside Greet with no alias typed: the procedure copy takes the
        ' procedure around the cursor, and the module copy takes the whole module.
        host.App.VBE.ActiveCodePane.SetSelection(3, 2, 3, 2)
        Copy(host, "PROCEDURE", Nothing)
        Copy(host, "MODULE", Nothing)
        ' IDs follow insertion, so the procedure row comes first. Its text is Text without the
        ' Option Explicit line; the module's text is Text whole.
        Assert.Equal({"Procedures|Greet|" & Text.Substring(17), "Modules|Module1|" & Text}, library.Rows("SELECT Main_Group, Code_Name, Code_Text FROM _Code ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub Copy_refuses_a_second_alias_nothing_selected_no_procedure_and_no_alias()
        Dim library As New Library()
        Dim host As Host = Start(library)
        ' Selects from the start of "Sub Greet()" to the end of "End Sub", the whole procedure.
        host.App.VBE.ActiveCodePane.SetSelection(2, 1, 4, 8)
        Copy(host, "SNIPPET", "hi")
        ' "HI" differs from the stored "hi" only in case, yet the save is refused with one
        ' message, so aliases clash regardless of case.
        Assert.Contains("already holds", Copy(host, "SNIPPET", "HI").Messages.Single())
        ' An empty alias raises no message box and, as the final row check shows, stores nothing.
        Copy(host, "SNIPPET", "", 0)
        ' Puts the cursor inside Option Explicit with nothing selected, so there is no snippet
        ' text and no enclosing procedure.
        host.App.VBE.ActiveCodePane.SetSelection(1, 3, 1, 3)
        Using answers As New Answers()
            ' One Answers serves both clicks; each click's warning consumes one queued OK, in
            ' order.
            answers.Press("OK").Press("OK")
            host.Click("SNIPPET")
            host.Click("PROCEDURE")
            answers.Check()
            Assert.Equal({"Select the code to copy first.", "Place the cursor in a procedure first."}, answers.Messages)
        End Using
        ' Only the first copy reached the table.
        Assert.Equal({"hi"}, library.Rows("SELECT Code_Name FROM _Code"))
    End Sub

    Private Shared Sub Store(ByVal library As Library)
        ' Four rows with IDs 1 to 4 in this order, which the ORDER BY ID checks depend on;
        ' char(13, 10) puts a CRLF between the module row's two lines.
        library.Rows("INSERT INTO _Code (Main_Group, Sub_Group, Code_Name, Code_Note, Code_Text) VALUES ('Snippet Code', 'Text', 'greet', 'says hi', 'MsgBox 1'), " &
                     "('Snippet Code', 'Math', 'add', 'adds', 'x = x + 1'), ('Snippet Code', 'Text', 'bye', 'says bye', 'MsgBox 2'), ('Modules', 'Text', 'Mod', '', 'Sub M()' || char(13, 10) || 'End Sub')")
    End Sub

    ''' <summary>Clicks the button and, in frmInsert, chooses the sub group Text and the alias, inserts and closes.</summary>
    Private Shared Function Insert(ByVal host As Host, ByVal parameter As String, ByVal name As String) As Answers
        ' When name is not in the list, FindStringExact gives -1 and the form inserts with no
        ' alias chosen.
        Dim answers As New Answers()
        answers.Answer("Insert", Sub(f)
                                     Dim frm As BribeTo.frmInsert = CType(f, BribeTo.frmInsert)
                                     frm.cboSubGroup.Text = "Text"
                                     frm.lstAliases.SelectedIndex = frm.lstAliases.FindStringExact(name)
                                     frm.btnInsert.PerformClick()
                                     f.Close()
                                 End Sub)
        ' With no alias, one message is expected while the form is still open, so an OK step
        ' follows the form step.
        If name = String.Empty Then answers.Press("OK")
        host.Click(parameter)
        answers.Check()
        Return answers
    End Function

    <Fact>
    Public Sub Insert_puts_a_snippet_at_the_cursor_and_a_module_in_a_new_module()
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        ' Puts the cursor at the start of "Sub Greet()", so the snippet lands between Option
        ' Explicit and the procedure.
        host.App.VBE.ActiveCodePane.SetSelection(2, 1, 2, 1)
        Insert(host, "INSERTSNIPPET", "greet")
        Insert(host, "INSERTMOD", "Mod")
        ' Module1 grows from four lines to five: the snippet becomes its second line and the
        ' procedure shifts down one.
        Assert.Equal("Option Explicit" & vbCrLf & "MsgBox 1" & vbCrLf & Text.Substring(17), host.Module1.Lines(1, 5))
        ' INSERTMOD creates a second component rather than writing into Module1.
        Assert.Equal("Sub M()" & vbCrLf & "End Sub", host.App.VBE.ActiveVBProject.VBComponents(2).CodeModule.Lines(1, 2))
    End Sub

    <Fact>
    Public Sub Insert_with_nothing_chosen_changes_no_module()
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        Assert.Contains("Choose", Insert(host, "INSERTMOD", "").Messages.Single())
        ' Four lines and one component: neither the module nor the project changed.
        Assert.Equal(4, host.Module1.CountOfLines)
        Assert.Equal(1, host.App.VBE.ActiveVBProject.VBComponents.Count)
    End Sub

    ''' <summary>Opens the Code Library with its shortcut and runs the steps on it; OK answers each message.</summary>
    Private Shared Sub Library_Steps(ByVal host As Host, ByVal messages As Integer, ByVal steps As Action(Of BribeTo.frmCodeLibrary))
        ' messages is the count of OK presses, one per message box expected while the Code Library
        ' is open.
        Using answers As New Answers()
            answers.Answer("Code Library", Sub(f)
                                               steps(CType(f, BribeTo.frmCodeLibrary))
                                               f.Close()
                                           End Sub)
            For i As Integer = 1 To messages
                answers.Press("OK")
            Next
            ' The Code Library opens from a keyboard shortcut rather than from a button parameter.
            host.Addin.ProcessShortcut("Ctrl+Shift+L")
            answers.Check()
        End Using
    End Sub

    ''' <summary>
    ''' Set in this order because the alias list is filled from the chosen main and sub group;
    ''' changing the main group empties it, as the Modules test shows.
    ''' </summary>
    Private Shared Sub Choose(ByVal frm As BribeTo.frmCodeLibrary, ByVal subGroup As String, ByVal name As String)
        frm.cboMainGroup.Text = "Snippet Code"
        frm.cboSubGroup.Text = subGroup
        frm.lstAliases.SelectedIndex = frm.lstAliases.FindStringExact(name)
    End Sub

    <Fact>
    Public Sub Code_library_shows_the_chosen_alias_and_updates_it_alone()
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        ' The one OK answers the single message box raised during these steps.
        Library_Steps(host, 1, Sub(frm)
                                   Choose(frm, "Math", "add")
                                   Assert.Equal({"x = x + 1", "adds"}, {frm.txtCode.Text, frm.txtNote.Text})
                                   Choose(frm, "Text", "greet")
                                   Assert.Equal({"MsgBox 1", "says hi"}, {frm.txtCode.Text, frm.txtNote.Text})
                                   ' Only the code box is edited; the update must touch greet's
                                   ' row and no other.
                                   frm.txtCode.Text = "MsgBox 3"
                                   frm.btnUpdate.PerformClick()
                               End Sub)
        ' greet carries the new code, while add and bye are as stored.
        Assert.Equal({"greet|MsgBox 3|says hi", "add|x = x + 1|adds", "bye|MsgBox 2|says bye"}, library.Rows("SELECT Code_Name, Code_Text, Code_Note FROM _Code WHERE Main_Group = 'Snippet Code' ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub Code_library_shows_no_alias_of_another_main_group()
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        ' Modules now has no sub group, so choosing it leaves nothing to list.
        library.Rows("DELETE FROM _SubGroups WHERE Main_Groups = 'Modules'")
        Library_Steps(host, 0, Sub(frm)
                                   Choose(frm, "Text", "greet")
                                   frm.cboMainGroup.Text = "Modules"
                                   ' Switching the main group cleared the alias list and both text
                                   ' boxes.
                                   Assert.Equal({"0", "", ""}, {frm.lstAliases.Items.Count.ToString(), frm.txtCode.Text, frm.txtNote.Text})
                               End Sub)
    End Sub

    <Fact>
    Public Sub Code_library_deletes_the_chosen_alias_alone()
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        Library_Steps(host, 1, Sub(frm)
                                   ' Clicks Delete with no alias chosen. A single OK is queued for
                                   ' the whole run, and only bye ends up removed.
                                   frm.btnDelete.PerformClick()
                                   Choose(frm, "Text", "bye")
                                   frm.btnDelete.PerformClick()
                                   ' Text under Snippet Code held greet and bye; after deleting
                                   ' bye, one alias remains.
                                   Assert.Equal(1, frm.lstAliases.Items.Count)
                               End Sub)
        Assert.Equal({"greet", "add", "Mod"}, library.Rows("SELECT Code_Name FROM _Code ORDER BY ID"))
    End Sub

    ''' <summary>
    ''' MsgBox checked finds the two snippets holding it, and unchecked finds the other two rows
    ''' instead. The third case filters by main group and an alias holding e, which add lacks.
    ''' Expected aliases are in ordinal order, capitals first, so Mod precedes add.
    ''' </summary>
    <Theory>
    <InlineData("", "", "MsgBox", True, "bye greet")>
    <InlineData("", "", "MsgBox", False, "Mod add")>
    <InlineData("Snippet Code", "e", "", True, "bye greet")>
    Public Sub Search_finds_the_rows_that_match(ByVal mainGroup As String, ByVal name As String, ByVal code As String, ByVal checked As Boolean, ByVal found As String)
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        Using answers As New Answers()
            answers.Answer("Search Code", Sub(f)
                                              Dim frm As BribeTo.frmSearch = CType(f, BribeTo.frmSearch)
                                              ' An empty main group or text leaves that field out
                                              ' of the search, which is why the first two cases
                                              ' return rows from several main groups.
                                              frm.cboMainGroup.Text = mainGroup
                                              frm.txtAlias.Text = name
                                              frm.txtCode.Text = code
                                              frm.chkCode.Checked = checked
                                              frm.btnSearch.PerformClick()
                                              ' The grid's DataSource is read back as a DataTable,
                                              ' and its Aliases column is joined in row order.
                                              Assert.Equal(found, String.Join(" ", CType(frm.DataGridView1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("Aliases"))))
                                              f.Close()
                                          End Sub)
            host.Addin.ProcessShortcut("Ctrl+Shift+S")
            answers.Check()
        End Using
    End Sub

    ''' <summary>Opens Settings Code Library on Snippet Code and, for each name, types it, chooses the sub group and presses the button.</summary>
    Private Shared Function Settings(ByVal host As Host, ByVal button As String, ByVal chosen As String, ByVal messages As Integer, ParamArray names As String()) As Answers
        ' For each name, the name is typed and the chosen sub group selected before the button,
        ' matched by its text without &, is pressed. An empty chosen makes FindStringExact return
        ' -1, clearing the selection.
        Dim answers As New Answers()
        answers.Answer("Settings Code Library", Sub(f)
                                                    Dim frm As BribeTo.frmSettings = CType(f, BribeTo.frmSettings)
                                                    frm.cboMainGroup.Text = "Snippet Code"
                                                    For Each name As String In names
                                                        frm.txtName.Text = name
                                                        frm.lstSubGroups.SelectedIndex = frm.lstSubGroups.FindStringExact(chosen)
                                                        Answers.Find(Of Button)(f, button).PerformClick()
                                                    Next
                                                    f.Close()
                                                End Sub)
        For i As Integer = 1 To messages
            answers.Press("OK")
        Next
        host.Click("SETTINGS")
        answers.Check()
        Return answers
    End Function

    <Fact>
    Public Sub Settings_adds_a_sub_group_once()
        Dim library As New Library()
        Dim host As Host = Start(library)
        ' Forms and forms differ only in case; the second Add is refused with the single message.
        Assert.Contains("already exists", Settings(host, "Add", "", 1, "Forms", "forms").Messages.Single())
        Assert.Equal({"Forms"}, library.Rows("SELECT Sub_Groups FROM _SubGroups WHERE Main_Groups = 'Snippet Code' AND Sub_Groups = 'Forms'"))
    End Sub

    <Fact>
    Public Sub Settings_renames_a_sub_group_with_its_snippets()
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        ' Renaming raises no message, so no OK is queued.
        Settings(host, "Rename", "Text", 0, "Words")
        Assert.Equal({"Math", "Words"}, library.Rows("SELECT Sub_Groups FROM _SubGroups WHERE Main_Groups = 'Snippet Code' ORDER BY Sub_Groups"))
        ' By ID: greet and bye move to Words with their sub group, and add keeps Math. The Modules
        ' row keeps Text because only Snippet Code was renamed.
        Assert.Equal({"Words", "Math", "Words", "Text"}, library.Rows("SELECT Sub_Group FROM _Code ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub Settings_deletes_only_an_unused_sub_group()
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        ' Text still holds greet and bye, so the delete is refused with one message.
        Assert.Contains("still holds code", Settings(host, "Delete", "Text", 1, "").Messages.Single())
        ' Removes add, leaving Math with no code so it can be deleted.
        library.Rows("DELETE FROM _Code WHERE Sub_Group = 'Math'")
        Settings(host, "Delete", "Math", 0, "")
        Assert.Equal({"Text"}, library.Rows("SELECT Sub_Groups FROM _SubGroups WHERE Main_Groups = 'Snippet Code'"))
        Assert.False(BribeTo.modMain.Status)
    End Sub

    <Theory>
    <InlineData("Yes", "add Mod")>
    <InlineData("No", "greet add bye Mod")>
    Public Sub Batch_delete_removes_the_chosen_sub_groups_snippets(ByVal answer As String, ByVal left As String)
        ' Press(answer) follows the form step and answers the confirmation box raised by Delete;
        ' Yes brings one more message, answered with OK.
        Dim library As New Library()
        Dim host As Host = Start(library)
        Store(library)
        Using answers As New Answers()
            answers.Answer("Batch Delete", Sub(f)
                                               Dim frm As BribeTo.frmBatch = CType(f, BribeTo.frmBatch)
                                               frm.cboMainGroup.Text = "Snippet Code"
                                               frm.lstSubGroups.SelectedIndex = frm.lstSubGroups.FindStringExact("Text")
                                               frm.btnDelete.PerformClick()
                                               f.Close()
                                           End Sub).Press(answer)
            If answer = "Yes" Then answers.Press("OK")
            host.Click("BATCH")
            answers.Check()
        End Using
        ' Yes removes greet and bye, the Snippet Code rows under Text; Mod stays because its Text
        ' sub group is under Modules.
        Assert.Equal(left, String.Join(" ", library.Rows("SELECT Code_Name FROM _Code ORDER BY ID")))
    End Sub

End Class
