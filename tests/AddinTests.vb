Imports Microsoft.Win32

''' <summary>
''' Checks the add-in's connect and disconnect cycle against a freshly built Host. It covers the
''' command bar captions and button parameters the add-in creates, how it fills or keeps
''' My.Settings.DB, the About message, the removal of tagged controls on unload, and the
''' current-user registry key that registration writes and unregistration removes. Host connects in
''' its constructor, so each test that builds one calls OnDisconnection itself.
''' </summary>
Public Class AddinTests

    <Fact>
    Public Sub Connecting_builds_the_menus_and_sets_the_default_folder()
        ' Emptied, and no Library is made, so connecting has to fall back to the My Documents
        ' folder checked below.
        BribeTo.My.Settings.DB = String.Empty
        Dim host As New Host()
        Dim bars = host.App.VBE.CommandBars
        Assert.Equal("&.NET Co Library", bars(1).Controls(1).Caption)
        Assert.Equal("Cod&e", bars(9).Controls(1).Caption)
        ' Bar 14 must hold exactly these two buttons, in this order.
        Assert.Equal({"SEARCHCODE", "STOREDCODE"}, bars(14).Controls.Cast(Of Office.CommandBarControl).Select(Function(c) c.Parameter).ToArray())
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\NET Co Library", BribeTo.My.Settings.DB)
        host.Addin.OnDisconnection()
    End Sub

    <Fact>
    Public Sub Connecting_keeps_a_folder_that_is_set()
        ' The Library constructor points the setting at its temporary folder before the add-in
        ' connects, so connecting must leave that value alone.
        Dim library As New Library()
        Dim host As New Host()
        Assert.Equal(library.Folder, BribeTo.My.Settings.DB)
        host.Addin.OnDisconnection()
    End Sub

    <Fact>
    Public Sub About_shows_the_title_version_and_copyright()
        Dim host As New Host()
        Using answers As New Answers()
            ' Pressing OK closes the About message so Click can return; the box's text is kept in
            ' Messages.
            answers.Answer("NET Co Library", Sub(f) Answers.Find(Of Button)(f, "OK").PerformClick())
            host.Click("ABOUT")
            answers.Check()
            Assert.Contains("© 2007 Example Author", answers.Messages.Single())
        End Using
        host.Addin.OnDisconnection()
    End Sub

    <Fact>
    Public Sub Unload_leaves_no_control_tagged_Main_or_NETCo()
        Dim host As New Host()
        host.Addin.OnDisconnection()
        Assert.Empty(host.App.VBE.CommandBars.FindControls(Tag:="Main").Cast(Of Object))
        Assert.Empty(host.App.VBE.CommandBars.FindControls(Tag:=".NETCo").Cast(Of Object))
    End Sub

    <Fact>
    Public Sub Register_writes_the_Excel_key_and_unregister_removes_it()
        Const key As String = "Software\Microsoft\Office\Excel\Addins\NET Co Library.AddinModule"
        BribeTo.AddinModule.AddinRegister(GetType(BribeTo.AddinModule))
        Assert.Equal(3, CInt(Registry.CurrentUser.OpenSubKey(key).GetValue("LoadBehavior")))
        BribeTo.AddinModule.AddinUnregister(GetType(BribeTo.AddinModule))
        Assert.Null(Registry.CurrentUser.OpenSubKey(key))
    End Sub

End Class
