' Stand-in for Add-in Express (AddinExpress.MSO), the COM add-in framework that Office loads. Only
' the members the add-in calls, plus the calls a host makes: OnConnection, OnDisconnection and
' ProcessShortcut.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Namespace AddinExpress.MSO

    Public Enum ADXOfficeHostApp
        ohaExcel = 1
    End Enum

    Public Enum ADXRibbons
        msrExcelWorkbook = 524288
    End Enum

    Public Enum ADXRibbonXControlSize
        Regular = 0
        Large = 1
    End Enum

    Public Class ADXAddinModule
        Inherits Component

        Private Const AddinsKey As String = "Software\Microsoft\Office\Excel\Addins\"

        Public Property AddinName As String
        Public Property Description As String
        Public Property HandleShortcuts As Boolean
        Public Property SupportedApps As ADXOfficeHostApp
        Public Property HostApplication As Object
        Public Shared Property CurrentInstance As ADXAddinModule

        Public Event AddinInitialize As EventHandler
        Public Event AddinFinalize As EventHandler

        Public Overridable Function GetContainer() As IContainer
            Return Nothing
        End Function

        Public Overridable Sub UninstallControls()
        End Sub

        Private Shared Function KeyOf(ByVal t As Type) As String
            Dim progId As ProgIdAttribute = CType(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
            Return AddinsKey & If(progId Is Nothing, t.FullName, progId.Value)
        End Function

        ''' <summary>Writes the key Excel reads at start to load the add-in.</summary>
        Public Shared Sub ADXRegister(ByVal t As Type)
            Dim module1 As ADXAddinModule = CType(Activator.CreateInstance(t), ADXAddinModule)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyOf(t))
                key.SetValue("FriendlyName", If(module1.AddinName, t.Name))
                key.SetValue("Description", If(module1.Description, String.Empty))
                key.SetValue("LoadBehavior", 3)
            End Using
        End Sub

        Public Shared Sub ADXUnregister(ByVal t As Type)
            Registry.CurrentUser.DeleteSubKeyTree(KeyOf(t), False)
        End Sub

        ''' <summary>Called by the host when it loads the add-in.</summary>
        Public Sub OnConnection(ByVal application As Object)
            HostApplication = application
            CurrentInstance = Me
            RaiseEvent AddinInitialize(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Called by the host when it unloads the add-in.</summary>
        Public Sub OnDisconnection()
            RaiseEvent AddinFinalize(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Delivers a key combination such as "Ctrl+Shift+L"; True when a shortcut took it.</summary>
        Public Function ProcessShortcut(ByVal shortcutText As String) As Boolean
            If Not HandleShortcuts OrElse GetContainer() Is Nothing Then Return False
            For Each component1 As IComponent In GetContainer().Components
                Dim shortcut As ADXKeyboardShortcut = TryCast(component1, ADXKeyboardShortcut)
                If shortcut IsNot Nothing AndAlso String.Equals(shortcut.ShortcutText, shortcutText, StringComparison.OrdinalIgnoreCase) Then
                    shortcut.RaiseAction()
                    Return True
                End If
            Next
            Return False
        End Function
    End Class

    Public Class ADXKeyboardShortcut
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ShortcutText As String
        Public Property SupportedApps As ADXOfficeHostApp
        Public Event Action(ByVal sender As Object)

        Friend Sub RaiseAction()
            RaiseEvent Action(Me)
        End Sub
    End Class

    ''' <summary>The ribbon controls only hold what the designer sets: the VBE has no ribbon.</summary>
    Public Class ADXRibbonControl
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Id As String
        Public Property IdMso As String
        Public Property Ribbons As ADXRibbons
        Public Property Caption As String
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public ReadOnly Property Controls As New List(Of ADXRibbonControl)
    End Class

    Public Class ADXRibbonTab
        Inherits ADXRibbonControl
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonGroup
        Inherits ADXRibbonControl
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonButton
        Inherits ADXRibbonControl
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
        Public Property ImageMso As String
        Public Property Size As ADXRibbonXControlSize
    End Class

End Namespace
