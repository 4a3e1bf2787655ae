' Hooks a COM add-in into Excel that adds a ".NET Co Library" menu to the Visual Basic Editor,
' five Excel keyboard shortcuts and a Ribbon group of two built-in add-in dialogs. On load it
' fills in a default database folder setting, deletes menu items left by an earlier session and
' builds fresh ones. On unload it saves settings and deletes the menu items again. Every menu
' button gets the same Tag and its own Parameter string, and only one button is held in a
' WithEvents field; because Office raises a button's Click event for all controls sharing its Tag,
' one handler receives every click and dispatches on Parameter. Shortcuts and menu items call the
' same routines, so both paths must be kept in step.
Imports System.Reflection
Imports System.Windows.Forms
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' The GUID and ProgId identify the add-in's COM class to Office; changing either makes it register
''' as a different add-in.
''' </summary>
<GuidAttribute("098EB434-5A51-4E84-9B33-49FD42568956"), _
 ProgId("NET Co Library.AddinModule")> _
Public Class AddinModule
  Inherits AddinExpress.MSO.ADXAddinModule

#Region "COM Registration Function(s)"
  ''' <summary>
  ''' COM registration calls this with the add-in's type and hands all the work to Add-in Express;
  ''' AddinUnregister below reverses it when the assembly is unregistered.
  ''' </summary>
  <ComRegisterFunction()> _
  Public Shared Sub AddinRegister(ByVal t As Type)
    AddinExpress.MSO.ADXAddinModule.ADXRegister(t)
  End Sub

  <ComUnregisterFunction()> _
  Public Shared Sub AddinUnregister(ByVal t As Type)
    AddinExpress.MSO.ADXAddinModule.ADXUnregister(t)
  End Sub
#End Region

#Region "Add-in Express automatic code"
  ''' <summary>
  ''' Each shortcut is limited to Excel in InitializeComponent and bound to one routine in the
  ''' Keyboard Shortcuts region. The key text set there is repeated by hand in menu captions, so a
  ''' change must be made in both places.
  ''' </summary>
  Friend WithEvents AdxKeyboardShortcut1 As AddinExpress.MSO.ADXKeyboardShortcut
  Friend WithEvents AdxKeyboardShortcut2 As AddinExpress.MSO.ADXKeyboardShortcut
  Friend WithEvents AdxKeyboardShortcut3 As AddinExpress.MSO.ADXKeyboardShortcut
  Friend WithEvents AdxKeyboardShortcut5 As AddinExpress.MSO.ADXKeyboardShortcut
  Friend WithEvents AdxKeyboardShortcut6 As AddinExpress.MSO.ADXKeyboardShortcut
  ''' <summary>
  ''' Holds the last button built on command bar 14. Since every button shares sTag, this single
  ''' WithEvents reference is enough for oConBtn_Click to receive clicks from the whole menu.
  ''' </summary>
  Private WithEvents oConBtn As Office.CommandBarButton
  ''' <summary>
  ''' Scratch reference reused for each button created in Add_Menu_Items and cleared in its Finally
  ''' block.
  ''' </summary>
  Dim oBtn As Office.CommandBarButton
  ''' <summary>
  ''' Tag on every button and sub-popup; it is the key Office uses to share click events, and the
  ''' key Delete_Menu uses to find the persistent buttons on bar 14.
  ''' </summary>
  Private Const sTag As String = ".NETCo"
  ''' <summary>
  ''' Tag only on the two top-level popups, so deleting them by this tag removes their whole subtree
  ''' at once.
  ''' </summary>
  Private Const sTagMain As String = "Main"
  ''' <summary>
  ''' The group is placed on the built-in Developer tab; both buttons set IdMso to built-in
  ''' commands, so Excel runs those commands itself and no click handler is needed here.
  ''' </summary>
  Friend WithEvents AdxRibbonTab1 As AddinExpress.MSO.ADXRibbonTab
  Friend WithEvents AdxRibbonGroup1 As AddinExpress.MSO.ADXRibbonGroup
  Friend WithEvents AdxRibbonButton1 As AddinExpress.MSO.ADXRibbonButton
  Friend WithEvents AdxRibbonButton2 As AddinExpress.MSO.ADXRibbonButton
  '  required by Add-in Express
  '  do not remove it, otherwise you will get into a mess
  Private components As System.ComponentModel.IContainer

  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinModule))
    Me.AdxKeyboardShortcut1 = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
    Me.AdxKeyboardShortcut2 = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
    Me.AdxKeyboardShortcut3 = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
    Me.AdxKeyboardShortcut5 = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
    Me.AdxKeyboardShortcut6 = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
    Me.AdxRibbonTab1 = New AddinExpress.MSO.ADXRibbonTab(Me.components)
    Me.AdxRibbonGroup1 = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
    Me.AdxRibbonButton1 = New AddinExpress.MSO.ADXRibbonButton(Me.components)
    Me.AdxRibbonButton2 = New AddinExpress.MSO.ADXRibbonButton(Me.components)
    '
    'AdxKeyboardShortcut1
    '
    Me.AdxKeyboardShortcut1.ShortcutText = "Ctrl+Shift+N"
    Me.AdxKeyboardShortcut1.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaExcel
    '
    'AdxKeyboardShortcut2
    '
    Me.AdxKeyboardShortcut2.ShortcutText = "Ctrl+Shift+D"
    Me.AdxKeyboardShortcut2.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaExcel
    '
    'AdxKeyboardShortcut3
    '
    Me.AdxKeyboardShortcut3.ShortcutText = "Ctrl+Shift+Z"
    Me.AdxKeyboardShortcut3.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaExcel
    '
    'AdxKeyboardShortcut5
    '
    Me.AdxKeyboardShortcut5.ShortcutText = "Ctrl+Shift+L"
    Me.AdxKeyboardShortcut5.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaExcel
    '
    'AdxKeyboardShortcut6
    '
    Me.AdxKeyboardShortcut6.ShortcutText = "Ctrl+Shift+S"
    Me.AdxKeyboardShortcut6.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaExcel
    '
    'AdxRibbonTab1
    '
    Me.AdxRibbonTab1.Controls.Add(Me.AdxRibbonGroup1)
    Me.AdxRibbonTab1.Id = "adxRibbonTab_28d72fedab184acc932db978086e2312"
    Me.AdxRibbonTab1.IdMso = "TabDeveloper"
    Me.AdxRibbonTab1.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
    '
    'AdxRibbonGroup1
    '
    Me.AdxRibbonGroup1.Caption = "Add-ins Manager"
    Me.AdxRibbonGroup1.Controls.Add(Me.AdxRibbonButton1)
    Me.AdxRibbonGroup1.Controls.Add(Me.AdxRibbonButton2)
    Me.AdxRibbonGroup1.Id = "adxRibbonGroup_03b3ae84b22c4786936303154284679a"
    Me.AdxRibbonGroup1.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
    Me.AdxRibbonGroup1.ScreenTip = ""
    Me.AdxRibbonGroup1.SuperTip = ""
    '
    'AdxRibbonButton1
    '
    Me.AdxRibbonButton1.Id = "adxRibbonButton_d2df3e557840423e998fc8d75793c461"
    Me.AdxRibbonButton1.IdMso = "ComAddInsDialog"
    Me.AdxRibbonButton1.ImageMso = "SharingOpenWssDiscussionList"
    Me.AdxRibbonButton1.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
    Me.AdxRibbonButton1.ScreenTip = "Show COM Add-ins dialog"
    Me.AdxRibbonButton1.Size = AddinExpress.MSO.ADXRibbonXControlSize.Large
    Me.AdxRibbonButton1.SuperTip = "Show COM Add-ins dialog"
    '
    'AdxRibbonButton2
    '
    Me.AdxRibbonButton2.Id = "adxRibbonButton_2df51e4bf1f24cadbab7b8bbc67eade2"
    Me.AdxRibbonButton2.IdMso = "AddInManager"
    Me.AdxRibbonButton2.ImageMso = "FunctionsTextInsertGallery"
    Me.AdxRibbonButton2.Ribbons = AddinExpress.MSO.ADXRibbons.msrExcelWorkbook
    Me.AdxRibbonButton2.ScreenTip = "Show Add-in Manager"
    Me.AdxRibbonButton2.Size = AddinExpress.MSO.ADXRibbonXControlSize.Large
    Me.AdxRibbonButton2.SuperTip = "Show Add-in Manager"
    '
    'AddinModule
    '
    Me.AddinName = "NET Co Library"
    Me.Description = resources.GetString("$this.Description")
    Me.HandleShortcuts = True
    Me.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaExcel

  End Sub
  ''' <summary>
  ''' Creates the container on demand if InitializeComponent has not run yet, so callers never
  ''' receive Nothing.
  ''' </summary>
  Public Overrides Function GetContainer() As System.ComponentModel.IContainer
    If components Is Nothing Then
      components = New System.ComponentModel.Container
    End If
    GetContainer = components
  End Function

  Public Overrides Sub UninstallControls()
    MyBase.UninstallControls()
  End Sub

  ''' <summary>
  ''' InitializeComponent must run here so the shortcut and Ribbon components exist before Add-in
  ''' Express reads them.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

#End Region

#Region "Keyboard Shortcuts"
  ''' <summary>
  ''' Shortcut keys map as N to the .NET wizard, D to the Data Link wizard, Z to the connections
  ''' library, L to the code library and S to search, the same routines the menu reaches through its
  ''' Parameter values.
  ''' </summary>
  Private Sub AdxKeyboardShortcut1_Action(ByVal sender As Object) Handles AdxKeyboardShortcut1.Action
    Wizard_NET_Connection()
  End Sub
  Private Sub AdxKeyboardShortcut2_Action(ByVal sender As Object) Handles AdxKeyboardShortcut2.Action
    Wizard_DataLink_Connection()
  End Sub
  Private Sub AdxKeyboardShortcut3_Action(ByVal sender As Object) Handles AdxKeyboardShortcut3.Action
    Show_Connections_Library()
  End Sub
  Private Sub AdxKeyboardShortcut5_Action(ByVal sender As Object) Handles AdxKeyboardShortcut5.Action
    Show_Code_Library()
  End Sub
  Private Sub AdxKeyboardShortcut6_Action(ByVal sender As Object) Handles AdxKeyboardShortcut6.Action
    Show_Search()
  End Sub

  ' Expose these properties as read-only
  Public ReadOnly Property ExcelApp() As Excel._Application
    Get
      ' Works because SupportedApps is set to Excel only; under any other host the CType would
      ' throw InvalidCastException.
      Return CType(HostApplication, Excel._Application)
    End Get
  End Property

#End Region

#Region "Integration"

  ''' <summary>
  ''' Runs when the add-in unloads. Settings are saved first so a failure in the menu cleanup cannot
  ''' lose them.
  ''' </summary>
  Private Sub AddinModule_AddinFinalize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.AddinFinalize

    My.Settings.Save()
    ' Dropping the WithEvents reference unhooks the click handler before the buttons are deleted.
    Me.oConBtn = Nothing
    Delete_Menu()

  End Sub
  Private Sub AddinModule_AddinInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.AddinInitialize

    ' On first run the database folder defaults to "NET Co Library" under My Documents; for
    ' example, a Documents path of C:\Users\x\Documents gives C:\Users\x\Documents\NET Co Library.
    ' It is saved at once so later reads see it.
    If My.Settings.DB = String.Empty Then
      My.Settings.DB = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments).ToString + "\" + "NET Co Library"
      My.Settings.Save()
    End If

    ' Visual styles must be enabled before any Windows Forms window is created, or later dialogs
    ' draw in the classic style.
    Application.EnableVisualStyles()
    Application.DoEvents()

    ' Deleting first is needed because the bar-14 buttons are not temporary and survive a restart;
    ' skipping it would add another copy of them on every load.
    Delete_Menu()
    Add_Menu_Items()

  End Sub

  ''' <summary>
  ''' Removes this add-in's controls from the VBE command bars, first the tagged top-level popups
  ''' and then any remaining sTag controls.
  ''' </summary>
  Private Sub Delete_Menu()

    ' This local shadows the class field oBtn, so the field is not touched here.
    Dim oBtn As Office.CommandBarControl
    Try

      For Each oBtn In ExcelApp.VBE.CommandBars.FindControls(Tag:=Me.sTagMain)

        oBtn.Delete()

      Next
      ' What is still tagged sTag are the two Project Window buttons, which are not temporary.
      For Each oBtn In ExcelApp.VBE.CommandBars.FindControls(Tag:=Me.sTag)

        oBtn.Delete()

      Next

    Catch ex As Exception
      ' Any COM error ends the cleanup silently, leaving whatever controls were not yet deleted in
      ' place.
      Return
    Finally
      oBtn = Nothing
    End Try

  End Sub
  ''' <summary>
  ''' Builds the same set of commands in three places: a full popup with sub-menus on VBE bar 1, a
  ''' flat "Code" popup on bar 9 and two standalone buttons on bar 14. Each button's Parameter
  ''' string is the value oConBtn_Click switches on.
  ''' </summary>
  Private Sub Add_Menu_Items()

    Dim oPopup1 As Office.CommandBarPopup
    Dim oPopup2 As Office.CommandBarPopup
    Dim oPopup21 As Office.CommandBarPopup
    Dim oPopup22 As Office.CommandBarPopup
    Dim oCMBar As Office.CommandBar
    Dim oCMBar2 As Office.CommandBar
    Dim oCMBar3 As Office.CommandBar

    Try

      'code menu bar
      oCMBar = ExcelApp.VBE.CommandBars(1)
      ' The fifth argument is Temporary = True, so Office drops this popup by itself when the host
      ' closes, in addition to Delete_Menu removing it.
      oPopup1 = CType(oCMBar.Controls.Add(Office.MsoControlType.msoControlPopup, , , , True), Office.CommandBarPopup)
      With oPopup1
        .Tag = Me.sTagMain
        .Caption = "&.NET Co Library"
        oPopup2 = CType(.Controls.Add(Office.MsoControlType.msoControlPopup), Office.CommandBarPopup)
        With oPopup2
          .Tag = sTag
          .Caption = "Cod&e"
          ' Parameter values set here must match the Case labels in oConBtn_Click exactly; a
          ' mismatch leaves the button doing nothing.
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            .Caption = "&Insert Snippet Code"
            .FaceId = 296
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "INSERTSNIPPET"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "Insert P&rocedure"
            .FaceId = 486
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "INSERTPROC"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "Insert M&odule"
            .FaceId = 450
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "INSERTMOD"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "I&nsert SQL Query"
            .FaceId = 528
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "INSERTSQL"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            .Caption = "Copy &Snippet Code"
            .FaceId = 120
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "SNIPPET"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "Copy &Procedure"
            .FaceId = 9
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "PROCEDURE"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "Copy &Module"
            .FaceId = 338
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "MODULE"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "Copy SQL &Query"
            .FaceId = 528
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "SQL"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            ' The shortcut text is padded with spaces inside the caption; it is plain text and is
            ' not bound to the real shortcut.
            .Caption = "Search &Code      Ctrl+Shift+S"
            .FaceId = 46
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "SEARCHCODE"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            .Caption = "Code &Library      Ctrl+Shift+L"
            .FaceId = 689
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "STOREDCODE"
            .Tag = sTag
          End With
        End With
        'connection's sub-menu items
        oPopup2 = CType(.Controls.Add(Office.MsoControlType.msoControlPopup), Office.CommandBarPopup)
        With oPopup2
          .Tag = sTag
          .Caption = "&Connection"
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            .Caption = ".&NET Wizard                Ctrl+Shift+N"
            .FaceId = 166
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "NET"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "&Data Link Wizard        Ctrl+Shift+D"
            .FaceId = 170
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "LINK"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            .Caption = "&Connections's Library Ctrl+Shift+Z"
            .FaceId = 689
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "STORED"
            .Tag = sTag
          End With
        End With
        'maintenance's sub-menu items
        oPopup22 = CType(.Controls.Add(Office.MsoControlType.msoControlPopup), Office.CommandBarPopup)
        With oPopup22
          .Tag = sTag
          .Caption = "&Maintenance"
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            .Caption = "S&ettings Code Library"
            .FaceId = 473
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "SETTINGS"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "&Batch Delete Code Library"
            .FaceId = 232
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "BATCH"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .BeginGroup = True
            .Caption = "&Move Database"
            .FaceId = 600
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "PATH"
            .Tag = sTag
          End With
          oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
          With oBtn
            .Caption = "&Compact Database"
            .FaceId = 548
            .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
            .Parameter = "COMP"
            .Tag = sTag
          End With

        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "&Help"
          .FaceId = 984
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "HELP"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "&About"
          .FaceId = 487
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "ABOUT"
          .Tag = Me.sTag
        End With

      End With

      ' Bar 9 gets a single-level copy: the Connection sub-menu, the Maintenance items other than
      ' Settings, Help and About are not repeated here.
      oCMBar2 = ExcelApp.VBE.CommandBars(9)
      oPopup21 = CType(oCMBar2.Controls.Add(Office.MsoControlType.msoControlPopup, , , , True), Office.CommandBarPopup)
      With oPopup21
        .Tag = sTagMain
        .BeginGroup = True
        .Caption = "Cod&e"
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "&Insert Snippet Code"
          .FaceId = 296
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "INSERTSNIPPET"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .Caption = "Insert P&rocedure"
          .FaceId = 486
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "INSERTPROC"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .Caption = "Insert M&odule"
          .FaceId = 450
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "INSERTMOD"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .Caption = "I&nsert SQL Query"
          .FaceId = 528
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "INSERTSQL"
          .Tag = Me.sTag
        End With

        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "Copy &Snippet Code"
          .FaceId = 120
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "SNIPPET"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .Caption = "Copy &Procedure"
          .FaceId = 9
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "PROCEDURE"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .Caption = "Copy &Module"
          .FaceId = 338
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "MODULE"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .Caption = "Copy SQL &Query"
          .FaceId = 528
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "SQL"
          .Tag = Me.sTag
        End With

        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "Search &Code                 Ctrl+Shift+S"
          .FaceId = 46
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "SEARCHCODE"
          .Tag = sTag
        End With

        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "Code &Library                 Ctrl+Shift+L"
          .FaceId = 689
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "STOREDCODE"
          .Tag = Me.sTag
        End With
        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "S&ettings Code Library"
          .FaceId = 473
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "SETTINGS"
          .Tag = Me.sTag
        End With

        oBtn = CType(.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
        With oBtn
          .BeginGroup = True
          .Caption = "&Connections's Library  Ctrl+Shift+Z"
          .FaceId = 689
          .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
          .Parameter = "STORED"
          .Tag = Me.sTag
        End With

      End With

      ' These two buttons are added without the Temporary flag, and their Tag is sTag, not
      ' sTagMain, so Delete_Menu looks for them by sTag.
      oCMBar3 = ExcelApp.VBE.CommandBars(14)
      oBtn = CType(oCMBar3.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
      With oBtn
        .BeginGroup = True
        .Caption = "Search Code     Ctrl+Shift+S"
        .FaceId = 46
        .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
        .Parameter = "SEARCHCODE"
        .Tag = sTag
      End With
      oBtn = CType(oCMBar3.Controls.Add(Office.MsoControlType.msoControlButton), Office.CommandBarButton)
      With oBtn
        .Caption = "Code Library     Ctrl+Shift+L"
        .FaceId = 689
        .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
        .Parameter = "STOREDCODE"
        .Tag = sTag
      End With

      ' Only this one button is kept, and it is assigned last, so if any earlier step throws,
      ' oConBtn stays unset and no menu click is handled for this session.
      oConBtn = oBtn

    Catch ex As Exception
      ' Shows the full exception text; controls added before the failure remain in the menus until
      ' the next Delete_Menu.
      MessageBox.Show(ex.ToString(), My.Application.Info.Title.ToString())
      Return
    Finally
      oBtn = Nothing
      oPopup22 = Nothing
      oPopup21 = Nothing
      oPopup2 = Nothing
      oPopup1 = Nothing
      oCMBar3 = Nothing
      oCMBar2 = Nothing
      oCMBar = Nothing
    End Try

  End Sub

#End Region

#Region "Event Controls"

  ''' <summary>
  ''' Receives clicks from every button tagged sTag, with Ctrl being the button actually clicked,
  ''' and picks the action by its Parameter string.
  ''' </summary>
  Private Sub oConBtn_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles oConBtn.Click

    ' The assembly's CodeBase URI is computed on every click but only used by the HELP case.
    Dim sPath As String = System.Reflection.Assembly.GetExecutingAssembly.CodeBase.ToString()

    Try
      ' A Parameter with no matching Case falls through and nothing happens.
      Select Case Ctrl.Parameter

        Case "SNIPPET"
          ' Snippets and SQL queries share one retrieval routine and differ only in the category
          ' string passed.
          Retrieve_Snippet_Code_SQL(ExcelApp, "Snippet Code")

        Case "PROCEDURE"
          Retrieve_Procedure(ExcelApp)

        Case "MODULE"
          Retrieve_Module(ExcelApp)

        Case "SQL"
          Retrieve_Snippet_Code_SQL(ExcelApp, "SQL Queries")

        Case "STOREDCODE"
          Show_Code_Library()

        Case "SEARCHCODE"
          Show_Search()

        Case "SETTINGS"
          Show_Display_Settings_VBA()

        Case "NET"
          Wizard_NET_Connection()

        Case "LINK"
          Wizard_DataLink_Connection()

        Case "STORED"
          Show_Connections_Library()

        Case "BATCH"
          Show_Batch()

        Case "PATH"
          Show_Path()

        Case "COMP"
          clsDataBase.Compact_Database()

        Case "HELP"
          ' Receives the CodeBase URI string as it stands, not a local file path.
          View_Help(sPath)

        Case "ABOUT"
          Show_About()

        Case "INSERTSNIPPET"
          ' The insert commands share one routine; the category names passed here ("Snippet Code",
          ' "SQL Queries", "Procedures", "Modules") select what is offered for insertion.
          Show_Insert_Code("Snippet Code")

        Case "INSERTSQL"
          Show_Insert_Code("SQL Queries")

        Case "INSERTPROC"
          Show_Insert_Code("Procedures")

        Case "INSERTMOD"
          Show_Insert_Code("Modules")

      End Select

    Catch ex As Exception
      ' Any exception raised by the chosen action is shown in a message box with the application
      ' title, so it does not propagate into Office.
      MessageBox.Show(ex.ToString(), My.Application.Info.Title.ToString())
      Return
    End Try

  End Sub

#End Region

End Class
