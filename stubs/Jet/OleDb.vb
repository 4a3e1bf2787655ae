' Stand-in for the Jet OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0), which Mono
' lacks. Compiled into the add-in where the OS is not Windows, it takes the place of the framework's
' classes and hands on to SQLite (Mono.Data.Sqlite): Data.mdb is a SQLite file. Like Jet, a missing
' database is an error, never created, and parameters bind by position in the order they were added.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' This only carries another exception's message and the exception itself, without the Errors
    ''' collection and error codes of the framework's OleDbException.
    ''' </summary>
    Public Class OleDbException
        Inherits DbException
        Public Sub New(ByVal inner As Exception)
            MyBase.New(inner.Message, inner)
        End Sub
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As SqliteConnection

        ''' <summary>
        ''' Every key but Data Source, Provider included, is ignored here, where the framework's
        ''' connection throws when no Provider is given.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim source As String = String.Empty
            For Each part As String In connectionString.Split(";"c)
                Dim pair As String() = part.Split({"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then source = pair(1).Trim()
            Next
            Inner = New SqliteConnection("Data Source=" & source.Replace("\"c, IO.Path.DirectorySeparatorChar) & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Try
                Inner.Open()
            Catch ex As Exception
                Throw New OleDbException(ex)
            End Try
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' This returns the value itself, not a parameter object as the framework's AddWithValue
        ''' does, and the name is dropped.
        ''' </summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Object
            Values.Add(value)
            Return value
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly m_Sql As String

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            m_Sql = sql
            Me.Connection = connection
        End Sub

        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        ''' <summary>The SQLite command: each @name becomes ?, bound to the values in the order added.</summary>
        Friend Function Build() As SqliteCommand
            Dim cmd As New SqliteCommand(Regex.Replace(m_Sql, "@\w+", "?"), Connection.Inner)
            For Each value As Object In Parameters.Values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return cmd
        End Function

        Private Function Run(Of T)(ByVal action As Func(Of SqliteCommand, T)) As T
            Try
                Return action(Build())
            Catch ex As SqliteException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Run(Function(c) c.ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar() As Object
            Return Run(Function(c) c.ExecuteScalar())
        End Function

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return Run(Function(c) New OleDbDataReader(c.ExecuteReader(behavior)))
        End Function

        ''' <summary>
        ''' Nothing is released here, unlike the framework's command, whose Dispose frees it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly m_Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            m_Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return m_Reader.Read()
        End Function

        Public ReadOnly Property HasRows As Boolean
            Get
                Return m_Reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return m_Reader(i)
            End Get
        End Property
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, connection)
        End Sub

        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Try
                Using adapter As New SqliteDataAdapter(SelectCommand.Build())
                    Return adapter.Fill(dataSet, srcTable)
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
