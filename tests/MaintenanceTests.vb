Imports System.IO

''' <summary>Connections's Library, Move Database, Compact Database and Help.</summary>
Public Class MaintenanceTests

    ''' <summary>
    ''' Returns the first grid anywhere in the form's control tree, since an empty text matches any
    ''' control of that type.
    ''' </summary>
    Private Shared Function Grid(ByVal f As Form) As C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Return Answers.Find(Of C1.Win.C1TrueDBGrid.C1TrueDBGrid)(f)
    End Function

    ''' <summary>Types a new alias into a row of the grid, as a user edits the cell.</summary>
    Private Shared Sub Rename(ByVal f As Form, ByVal row As Integer, ByVal name As String)
        ' Column 1 holds the alias, the same column the test reads with CellText; EndEdit commits
        ' the typed name as a user leaving the cell would.
        Dim g As DataGridView = Grid(f)
        g.CurrentCell = g.Rows(row).Cells(1)
        g.BeginEdit(True)
        g.EditingControl.Text = name
        g.EndEdit()
    End Sub

    <Fact>
    Public Sub Connections_library_renames_refuses_deletes_and_copies()
        Dim library As New Library()
        ' Two connections inserted with alpha first, so grid rows 0 and 1 show alpha and beta.
        library.Rows("INSERT INTO _Connections (Con_Name, Con_String) VALUES ('alpha', 'Data Source=a'), ('beta', 'Data Source=b')")
        Dim host As New Host()
        Using answers As New Answers()
            ' The form step is followed by two OK presses for the message boxes raised while the
            ' form is open.
            answers.Answer("Connections's Library", Sub(f)
                                                        Assert.Equal({"alpha", "beta"}, {Grid(f).Columns(1).CellText(0), Grid(f).Columns(1).CellText(1)})
                                                        ' Row 0 becomes gamma. Row 1 is then offered a name
                                                        ' with a space and the name gamma, and it keeps beta
                                                        ' after both.
                                                        Rename(f, 0, "gamma")
                                                        Rename(f, 1, "be ta")
                                                        Rename(f, 1, "gamma")
                                                        Assert.Equal("beta", Grid(f).Columns(1).CellText(1))
                                                        Grid(f).Row = 0
                                                        Answers.Find(Of Button)(f, "Delete Connection").PerformClick()
                                                        ' With the old row 0 deleted, row 0 is beta, so the
                                                        ' copy puts beta's connection string on the
                                                        ' clipboard.
                                                        Grid(f).Row = 0
                                                        Answers.Find(Of Button)(f, "Copy to clipboard").PerformClick()
                                                        f.Close()
                                                    End Sub).Press("OK").Press("OK")
            host.Addin.ProcessShortcut("Ctrl+Shift+Z")
            answers.Check()
        End Using
        ' gamma, once alpha, was deleted; beta survives unchanged.
        Assert.Equal({"beta|Data Source=b"}, library.Rows("SELECT Con_Name, Con_String FROM _Connections"))
        Assert.Equal("Data Source=b", Clipboard.GetText())
    End Sub

    ''' <summary>What tests/viewer.sh wrote down, once it has; it runs as a process of its own.</summary>
    Private Shared Function Recorded(ByVal record As String) As String
        ' Polls up to 100 times at 100 ms, about ten seconds, for a non-empty file, because the
        ' recording process writes it on its own schedule. After that it reads the file
        ' regardless.
        For i As Integer = 1 To 100
            If File.Exists(record) AndAlso File.ReadAllText(record) <> String.Empty Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return File.ReadAllText(record).Trim()
    End Function

    <Fact>
    Public Sub Connections_library_on_an_empty_library_deletes_nothing_and_the_link_starts_xdg_open()
        Dim library As New Library()
        ' GetTempFileName creates an empty file, so Recorded waits until something is written into
        ' it.
        Dim record As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("RECORD", record)
        ' Puts the open folder beside the test assembly first on the colon-separated PATH, so the
        ' launcher the link starts resolves there and writes into RECORD.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "open") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim host As New Host()
        Using answers As New Answers()
            answers.Answer("Connections's Library", Sub(f)
                                                        ' No OK is queued, so on an empty library Delete
                                                        ' must raise no message, and the form stays open.
                                                        Answers.Find(Of Button)(f, "Delete Connection").PerformClick()
                                                        Assert.True(f.Visible)
                                                        Dim link As LinkLabel = Answers.Find(Of LinkLabel)(f)
                                                        ' OnLinkClicked is protected, so reflection raises
                                                        ' the click on the first link as a user click would.
                                                        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                                                        f.Close()
                                                    End Sub)
            host.Addin.ProcessShortcut("Ctrl+Shift+Z")
            answers.Check()
        End Using
        Assert.Empty(library.Rows("SELECT * FROM _Connections"))
        ' The launcher recorded the link's address.
        Assert.Equal("http://www.example.com/", Recorded(record))
    End Sub

    <Fact>
    Public Sub Move_database_moves_the_file_and_refuses_a_folder_that_holds_one()
        Dim library As New Library()
        ' target lies inside the first library's folder. other is created second, so the setting
        ' names other's folder, and it is also set explicitly below.
        Dim target As String = Path.Combine(library.Folder, "moved")
        Dim other As New Library()
        Dim host As New Host()
        BribeTo.My.Settings.DB = other.Folder
        ' The first pass moves the database into the empty target. The second picks
        ' library.Folder, which already holds a Data.mdb, and must be refused. Each pass expects
        ' one OK message.
        For Each folder As String In {target, library.Folder}
            Directory.CreateDirectory(folder)
            Using answers As New Answers()
                ' An empty title matches any form, so the folder dialog is answered whatever its
                ' caption.
                answers.Answer("", Sub(f)
                                       ' The folder a user picks in the tree.
                                       Dim dialog As Object = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                       CType(dialog, FolderBrowserDialog).SelectedPath = folder
                                       Answers.Find(Of Button)(f, "OK").PerformClick()
                                   End Sub).Press("OK")
                host.Click("PATH")
                answers.Check()
            End Using
        Next
        ' After both passes, the file and a Compress folder are in target, the setting names
        ' target, and other's file is gone.
        Assert.True(File.Exists(Path.Combine(target, "Data.mdb")))
        Assert.True(Directory.Exists(Path.Combine(target, "Compress")))
        Assert.Equal(target, BribeTo.My.Settings.DB)
        Assert.False(File.Exists(other.File))
    End Sub

    <Fact>
    Public Sub Compact_keeps_the_rows_and_without_Compress_leaves_the_file()
        Dim library As New Library()
        library.Rows("INSERT INTO _Connections (Con_Name, Con_String) VALUES ('alpha', 'Data Source=a')")
        Dim host As New Host()
        ' The first pass, with Compress present, expects a compacted message. The Compress folder
        ' is then deleted, and the second pass expects a Please check message with the file's
        ' bytes unchanged.
        For Each title As String In {"compacted", "Please check"}
            ' Captured on each pass so the second pass compares against the file as the first pass
            ' left it.
            Dim before As Byte() = File.ReadAllBytes(library.File)
            Using answers As New Answers()
                answers.Press("OK")
                host.Click("COMP")
                ' Single asserts that the compact raised exactly one message box.
                Assert.Contains(title, answers.Messages.Single())
            End Using
            Assert.Equal({"alpha"}, library.Rows("SELECT Con_Name FROM _Connections"))
            If title = "Please check" Then Assert.Equal(before, File.ReadAllBytes(library.File))
            If title = "compacted" Then Directory.Delete(Path.Combine(library.Folder, "Compress"))
        Next
    End Sub

    <Fact>
    Public Sub Help_starts_the_viewer_on_the_help_file_beside_the_assembly()
        Dim record As String = Path.GetTempFileName()
        ' Deleted so Recorded waits for the viewer to create the file.
        File.Delete(record)
        Environment.SetEnvironmentVariable("RECORD", record)
        ' Names viewer.sh as the help viewer; it runs as its own process and writes what it was
        ' given into RECORD.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "viewer.sh"))
        Dim host As New Host()
        host.Click("HELP")
        ' The viewer received the path of the help file beside the test assembly.
        Assert.Equal(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NET Co Library.chm"), Recorded(record))
    End Sub

End Class
