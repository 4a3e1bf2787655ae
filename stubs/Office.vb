' Stand-in for the Office command bars (Office, Microsoft Office Object Library) as the VBE shows
' them: bars of controls, popups holding controls, buttons that raise Click.

Namespace Office

    Public Enum MsoControlType
        msoControlButton = 1
        msoControlPopup = 10
    End Enum

    Public Enum MsoButtonStyle
        msoButtonIconAndCaption = 3
    End Enum

    ''' <summary>The host's bars, indexed from 1.</summary>
    Public Class CommandBars
        Private ReadOnly m_Bars As New List(Of CommandBar)

        Public Sub New(ByVal names As IEnumerable(Of String))
            For Each name As String In names
                m_Bars.Add(New CommandBar(name, Me))
            Next
        End Sub

        ''' <summary>
        ''' Only a 1-based number selects a bar, unlike Office, whose Item also takes a bar's name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CommandBar
            Get
                Return m_Bars(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Bars.Count
            End Get
        End Property

        ''' <summary>Every control on every bar, popups' contents included, that matches what is given.</summary>
        Public Function FindControls(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Tag As Object = Nothing, Optional ByVal Visible As Object = Nothing) As CommandBarControls
            ' Id and Visible are ignored. When nothing matches, the result is an empty collection,
            ' unlike Office, whose FindControls returns Nothing.
            Dim found As New CommandBarControls(Me)
            For Each bar As CommandBar In m_Bars
                For Each ctrl As CommandBarControl In bar.Controls.AllControls()
                    If (Type Is Nothing OrElse ctrl.Type = CType(Type, MsoControlType)) AndAlso
                       (Tag Is Nothing OrElse ctrl.Tag = CStr(Tag)) Then found.Items.Add(ctrl)
                Next
            Next
            Return found
        End Function
    End Class

    Public Class CommandBar
        Public Sub New(ByVal name As String, ByVal owner As CommandBars)
            Me.Name = name
            Controls = New CommandBarControls(owner)
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Controls As CommandBarControls
    End Class

    Public Class CommandBarControls
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of CommandBarControl)
        Private ReadOnly m_Owner As CommandBars

        Friend Sub New(ByVal owner As CommandBars)
            m_Owner = owner
        End Sub

        ''' <summary>
        ''' Id and Temporary are ignored, so an Id never yields a copy of a built-in control as it
        ''' does in Office.
        ''' </summary>
        Public Function Add(Optional ByVal Type As Object = MsoControlType.msoControlButton, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            Dim ctrl As CommandBarControl
            If CType(Type, MsoControlType) = MsoControlType.msoControlPopup Then
                ctrl = New CommandBarPopup(m_Owner)
            Else
                ctrl = New CommandBarButton()
            End If
            ctrl.Owner = m_Owner
            ctrl.Container = Me
            If Parameter IsNot Nothing Then ctrl.Parameter = CStr(Parameter)
            If Before Is Nothing Then Items.Add(ctrl) Else Items.Insert(CInt(Before) - 1, ctrl)
            Return ctrl
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As CommandBarControl
            Get
                Return Items(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Friend Iterator Function AllControls() As IEnumerable(Of CommandBarControl)
            For Each ctrl As CommandBarControl In Items.ToArray()
                Yield ctrl
                Dim popup As CommandBarPopup = TryCast(ctrl, CommandBarPopup)
                If popup IsNot Nothing Then
                    For Each child As CommandBarControl In popup.Controls.AllControls()
                        Yield child
                    Next
                End If
            Next
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public MustInherit Class CommandBarControl
        Friend Owner As CommandBars
        Friend Container As CommandBarControls

        Public Property Caption As String = String.Empty
        Public Property Tag As String = String.Empty
        Public Property Parameter As String = String.Empty
        Public Property BeginGroup As Boolean
        Public MustOverride ReadOnly Property Type As MsoControlType

        ''' <summary>Takes the control, and what a popup holds, off its bar.</summary>
        Public Sub Delete()
            Container.Items.Remove(Me)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl

        Friend Sub New(ByVal owner As CommandBars)
            Controls = New CommandBarControls(owner)
        End Sub

        Public ReadOnly Property Controls As CommandBarControls

        Public Overrides ReadOnly Property Type As MsoControlType
            Get
                Return MsoControlType.msoControlPopup
            End Get
        End Property
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Property FaceId As Integer
        Public Property Style As MsoButtonStyle
        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Public Overrides ReadOnly Property Type As MsoControlType
            Get
                Return MsoControlType.msoControlButton
            End Get
        End Property

        ''' <summary>
        ''' Clicks the button. As Office does, every button object that shares its Tag hears the click,
        ''' with this button as Ctrl.
        ''' </summary>
        Public Sub Execute()
            Dim cancel As Boolean = False
            If Tag = String.Empty Then
                RaiseEvent Click(Me, cancel)
                Return
            End If
            For Each ctrl As CommandBarControl In Owner.FindControls(Tag:=Tag)
                Dim button As CommandBarButton = TryCast(ctrl, CommandBarButton)
                If button IsNot Nothing Then button.RaiseClick(Me, cancel)
            Next
        End Sub

        Private Sub RaiseClick(ByVal clicked As CommandBarButton, ByRef cancel As Boolean)
            RaiseEvent Click(clicked, cancel)
        End Sub
    End Class

End Namespace
