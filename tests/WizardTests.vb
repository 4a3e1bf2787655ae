Imports System.Data.Common

''' <summary>The .NET Wizard and the Data Link Wizard.</summary>
Public Class WizardTests

    <Fact>
    Public Sub Net_wizard_stores_the_built_connection_string()
        Dim library As New Library()
        Dim host As New Host()
        Using answers As New Answers()
            ' The handler is registered before the shortcut so that it is in place when the window
            ' titled ".NET Wizard" opens during ProcessShortcut.
            answers.Answer(".NET Wizard", Sub(f)
                                              Dim frm As BribeTo.frmNETWizard = CType(f, BribeTo.frmNETWizard)
                                              frm.lstProviders.SelectedIndex = frm.lstProviders.FindStringExact("System.Data.SqlClient")
                                              ' Once SqlClient is selected, the property grid
                                              ' holds a DbConnectionStringBuilder, so keys are set
                                              ' through its indexer rather than by typing.
                                              Dim builder As DbConnectionStringBuilder = CType(frm.PropertyGrid1.SelectedObject, DbConnectionStringBuilder)
                                              builder("Data Source") = "srv1"
                                              builder("Initial Catalog") = "sales"
                                              frm.txtAlias.Text = "sql1"
                                              frm.btnSave.PerformClick()
                                              f.Close()
                                          End Sub).Press("OK")
            host.Addin.ProcessShortcut("Ctrl+Shift+N")
            answers.Check()
        End Using
        ' Single fails the test if the alias sql1 was saved zero times or more than once.
        Dim stored As String = library.Rows("SELECT Con_String FROM _Connections WHERE Con_Name = 'sql1'").Single()
        Assert.Contains("srv1", stored)
        Assert.Contains("sales", stored)
    End Sub

    ''' <summary>
    ''' Each case gives an alias and the word expected in the message: a free alias is stored, the
    ''' seeded 'taken' collides, and 'a b' is rejected for its space.
    ''' </summary>
    <Theory>
    <InlineData("link1", "stored")>
    <InlineData("taken", "in use")>
    <InlineData("a b", "invalid")>
    Public Sub Data_link_wizard_stores_the_typed_string_under_a_free_legal_alias(ByVal name As String, ByVal message As String)
        Dim library As New Library()
        ' This seed row is what makes the alias 'taken' already in use.
        library.Rows("INSERT INTO _Connections (Con_Name, Con_String) VALUES ('taken', 'old')")
        Dim host As New Host()
        Using answers As New Answers()
            answers.Answer("Data Link Properties", Sub(f)
                                                       Answers.Find(Of TextBox)(f).Text = "Provider=SQLOLEDB;Data Source=srv2"
                                                       Answers.Find(Of Button)(f, "OK").PerformClick()
                                                   End Sub)
            answers.Answer("NET Co Library", Sub(f)
                                                 Answers.Find(Of TextBox)(f).Text = name
                                                 Answers.Find(Of Button)(f, "OK").PerformClick()
                                             End Sub).Press("OK")
            host.Addin.ProcessShortcut("Ctrl+Shift+D")
            answers.Check()
            ' Exactly one message must appear, and it must contain the case's expected word.
            Assert.Contains(message, answers.Messages.Single())
        End Using
        ' Rows come back as "name|string" in ID order, so only the 'link1' case adds a row after
        ' the seed; the other cases leave just the seed row.
        Assert.Equal(If(message = "stored", {"taken|old", "link1|Provider=SQLOLEDB;Data Source=srv2"}, {"taken|old"}), library.Rows("SELECT Con_Name, Con_String FROM _Connections ORDER BY ID"))
    End Sub

End Class
