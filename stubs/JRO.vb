' Stand-in for Jet Replication Objects (JRO), whose JetEngine compacts a Jet database. The database
' here is a SQLite file (see stubs/Jet/OleDb.vb), compacted with VACUUM INTO.
Imports Mono.Data.Sqlite

Namespace JRO

    Public Interface JetEngine
        Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
    End Interface

    Public Class JetEngineClass
        Implements JetEngine

        ''' <summary>The Data Source of an OLE DB connection string, with \ read as the folder separator.</summary>
        Friend Shared Function DataSource(ByVal connection As String) As String
            For Each part As String In connection.Split(";"c)
                Dim pair As String() = part.Split({"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return pair(1).Trim().Replace("\"c, IO.Path.DirectorySeparatorChar)
                End If
            Next
            Throw New ArgumentException("No Data Source in " & connection)
        End Function

        ''' <summary>Writes a compacted copy of the source database; the destination must not exist yet.</summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String) Implements JetEngine.CompactDatabase
            Dim source As String = DataSource(SourceConnection)
            Dim destination As String = DataSource(DestConnection)
            If Not IO.File.Exists(source) Then Throw New IO.FileNotFoundException("Could not find file.", source)
            If IO.File.Exists(destination) Then Throw New IO.IOException("Database already exists: " & destination)
            If Not IO.Directory.Exists(IO.Path.GetDirectoryName(destination)) Then Throw New IO.DirectoryNotFoundException(destination)
            Using conn As New SqliteConnection("Data Source=" & source & ";FailIfMissing=True")
                conn.Open()
                Using cmd As New SqliteCommand("VACUUM INTO @dest", conn)
                    cmd.Parameters.AddWithValue("@dest", destination)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class

End Namespace
