''' <summary>Copy, Insert, Code Library, Search, Settings and Batch Delete.</summary>
Public Class CodeTests

    Private Const Text As String = "Option Explicit" & vbCrLf & "Sub Greet()" & vbCrLf & "  MsgBox ""Hi""" & vbCrLf & "End Sub"

    Private Shared Function Start(ByVal library As Library) As Host
        library.Rows("INSERT INTO _SubGroups (Main_Groups, Sub_Groups) VALUES ('Snippet Code', 'Text'), ('SQL Queries', 'Text'), ('Procedures', 'Text'), ('Modules', 'Text'), ('Snippet Code', 'Math')")
        Dim host As New Host()
        host.Module1.AddFromString(Text)
        Return host
    End Function

    ''' <summary>Clicks the button, fills in frmCopyCode for the sub group Text and saves; then presses OK on the messages.</summary>
    Private Shared Function Copy(ByVal host As Host, ByVal parameter As String, ByVal name As String, Optional ByVal messages As Integer = 1) As Answers
        Dim answers As New Answers()
        answers.Answer("Copy Code", Sub(f)
                                        If name IsNot Nothing Then CType(f, BribeTo.frmCopyCode).txtAlias.Text = name
                                        CType(f, BribeTo.frmCopyCode).txtNote.Text = "a note"
                                        CType(f, BribeTo.frmCopyCode).cboSubGroup.Text = "Text"
                                        CType(f, BribeTo.frmCopyCode).btnSave.PerformClick()
                                        If f.Visible Then f.Close()
                                    End Sub)
        For i As Integer = 1 To messages
            answers.Press("OK")
        Next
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
        host.App.VBE.ActiveCodePane.SetSelection(3, 3, 3, 14)
        Copy(host, parameter, "hi")
        Assert.Equal({mainGroup & "|Text|hi|a note|MsgBox ""Hi"""}, library.Rows("SELECT Main_Group, Sub_Group, Code_Name, Code_Note, Code_Text FROM _Code"))
    End Sub

    <Fact>
    Public Sub Copy_procedure_and_module_store_them_whole_under_their_names()
        Dim library As New Library()
        Dim host As Host = Start(library)
        host.App.VBE.ActiveCodePane.SetSelection(3, 2, 3, 2)
        Copy(host, "PROCEDURE", Nothing)
        Copy(host, "MODULE", Nothing)
        Assert.Equal({"Procedures|Greet|" & Text.Substring(17), "Modules|Module1|" & Text}, library.Rows("SELECT Main_Group, Code_Name, Code_Text FROM _Code ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub Copy_refuses_a_second_alias_nothing_selected_no_procedure_and_no_alias()
        Dim library As New Library()
        Dim host As Host = Start(library)
        host.App.VBE.ActiveCodePane.SetSelection(2, 1, 4, 8)
        Copy(host, "SNIPPET", "hi")
        Assert.Contains("already holds", Copy(host, "SNIPPET", "HI").Messages.Single())
        Copy(host, "SNIPPET", "", 0)
        host.App.VBE.ActiveCodePane.SetSelection(1, 3, 1, 3)
        Using answers As New Answers()
            answers.Press("OK").Press("OK")
            host.Click("SNIPPET")
            host.Click("PROCEDURE")
            answers.Check()
            Assert.Equal({"Select the code to copy first.", "Place the cursor in a procedure first."}, answers.Messages)
        End Using
        Assert.Equal({"hi"}, library.Rows("SELECT Code_Name FROM _Code"))
    End Sub

End Class
