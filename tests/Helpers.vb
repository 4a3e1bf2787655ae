Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A fresh Data.mdb made from src/Data.sql in a temporary folder, which My.Settings.DB points at.</summary>
Public Class Library
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "netco-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "Compress"))
        Using conn As New SqliteConnection("Data Source=" & File & ";FailIfMissing=False")
            conn.Open()
            Using cmd As New SqliteCommand(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data.sql")), conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        BribeTo.My.Settings.DB = Folder
    End Sub

    Public ReadOnly Property File As String
        Get
            Return Path.Combine(Folder, "Data.mdb")
        End Get
    End Property

    ''' <summary>Runs SQL with values bound to ? in order; returns the rows' fields joined by |.</summary>
    Public Function Rows(ByVal sql As String, ParamArray values As Object()) As List(Of String)
        Dim result As New List(Of String)
        Using conn As New SqliteConnection("Data Source=" & File), cmd As New SqliteCommand(sql, conn)
            For Each v As Object In values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            conn.Open()
            Using r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    result.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) Convert.ToString(r(i)))))
                End While
            End Using
        End Using
        Return result
    End Function
End Class

''' <summary>The add-in connected to a new stand-in Excel, as the host connects it.</summary>
Public Class Host
    Public ReadOnly App As New Excel._Application()
    Public ReadOnly Addin As New BribeTo.AddinModule()

    Public Sub New()
        Addin.OnConnection(App)
    End Sub

    Public ReadOnly Property Module1 As VBIDE.CodeModule
        Get
            Return App.VBE.ActiveCodePane.CodeModule
        End Get
    End Property

    ''' <summary>Clicks the first button whose Parameter is given.</summary>
    Public Sub Click(ByVal parameter As String)
        For Each ctrl As Office.CommandBarControl In App.VBE.CommandBars.FindControls(Type:=Office.MsoControlType.msoControlButton)
            If ctrl.Parameter = parameter Then
                CType(ctrl, Office.CommandBarButton).Execute()
                Return
            End If
        Next
        Throw New ArgumentException("no button " & parameter)
    End Sub
End Class

''' <summary>
''' Answers the modal forms and message boxes that open, in order, from a WinForms Timer: each step
''' waits for the topmost form whose title holds its text. Message boxes' texts are kept.
''' </summary>
Public Class Answers
    Implements IDisposable

    Private ReadOnly m_Steps As New Queue(Of Tuple(Of String, Action(Of Form)))
    Private ReadOnly m_Timer As New Timer() With {.Interval = 100}
    Private m_Ticks As Integer
    Private m_Failure As Exception
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        AddHandler m_Timer.Tick, AddressOf Tick
        m_Timer.Start()
    End Sub

    ''' <summary>Adds a step for the form whose title holds the text.</summary>
    Public Function Answer(ByVal title As String, ByVal action As Action(Of Form)) As Answers
        m_Steps.Enqueue(Tuple.Create(title, action))
        Return Me
    End Function

    ''' <summary>Adds a step that presses a message box's button, such as "OK" or "Yes".</summary>
    Public Function Press(ByVal button As String) As Answers
        Return Answer("NET Co Library", Sub(f) Find(Of Button)(f, button).PerformClick())
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        m_Ticks += 1
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Visible Then top = f
        Next
        ' Twenty seconds without the awaited form, or with a form that no step awaits, fail the test.
        If m_Ticks > 200 Then Fail(New TimeoutException("No form for the step " & If(m_Steps.Count = 0, "after the last", m_Steps.Peek().Item1)))
        If top Is Nothing OrElse m_Steps.Count = 0 OrElse Not top.Text.Contains(m_Steps.Peek().Item1) Then Return
        If top.GetType().Name = "MessageBoxForm" Then Messages.Add(CStr(top.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(top)))
        m_Ticks = 0
        Dim action As Action(Of Form) = m_Steps.Dequeue().Item2
        ' Run from the message loop, not in Tick, so that the forms the step opens get answered too.
        top.BeginInvoke(New MethodInvoker(Sub()
                                              Try
                                                  action(top)
                                              Catch ex As Exception
                                                  Fail(ex)
                                              End Try
                                          End Sub))
    End Sub

    ''' <summary>Closes every form, so that the test ends; Check reports the failure.</summary>
    Private Sub Fail(ByVal ex As Exception)
        m_Failure = If(m_Failure, ex)
        m_Timer.Stop()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Close()
        Next
    End Sub

    ''' <summary>Fails the test when a step failed or was never taken.</summary>
    Public Sub Check()
        If m_Failure IsNot Nothing Then Throw New Exception("A step failed.", m_Failure)
        Assert.Empty(m_Steps)
    End Sub

    ''' <summary>The control of that type whose Text, without its &amp;, is the given text, or the first when it is "".</summary>
    Public Shared Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal text As String = "") As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso (text = String.Empty OrElse c.Text.Replace("&", "") = text) Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class
