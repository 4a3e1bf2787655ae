' Stores named connection strings in the [_Connections] table, keyed by an ID and a Con_Name, and
' lets callers list, add, rename and delete them. Name_Exists also serves as the add operation: it
' inserts the new row only when the name is not yet present. Name_Exist_Update checks the same
' naming rule for a rename while ignoring the row being renamed, which is the change
' Update_Connection makes. Every method opens its own connection and reports errors in a message
' box.
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class clsConnection
    ''' <summary>
    ''' Returns True if Name is already in use and writes nothing; otherwise it inserts Name with
    ''' the connection string Con and returns False, so False means either that the row was added or
    ''' that the insert failed after showing a message.
    ''' </summary>
    Public Shared Function Name_Exists(ByVal Name As String, ByVal Con As String) As Boolean
        Dim sql As String = "SELECT * FROM [_Connections] WHERE Con_Name =@Con_Name"
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim cmd As New OleDbCommand(sql, conn)
        Dim count As Integer = 0
        Try
            With cmd
                .Parameters.AddWithValue("@Con_Name", If(Name, String.Empty))
                .Connection.Open()
                ' ExecuteScalar yields the first column of the first matching row; with no match
                ' it yields Nothing, which CInt turns into 0.
                count = CInt(.ExecuteScalar)
                .Connection.Close()
            End With
            ' When count is 0, control leaves the Try normally and continues to the insert below.
            If count > 0 Then
                Return True
            End If
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Finally
            ' The connection is only closed here, because conn is reused by the insert command
            ' below.
            conn.Close()
            cmd.Dispose()
            cmd = Nothing
        End Try

        sql = "INSERT INTO [_Connections](Con_Name,Con_String) VALUES (@Con_Name,@Con_Text);"
        ' A fresh command is built on the same conn, which the Finally above closed but did not
        ' dispose.
        cmd = New OleDbCommand(sql, conn)
        Try
            With cmd
                .Parameters.AddWithValue("@Con_Name", If(Name, String.Empty))
                ' Con.ToString throws if Con is Nothing, and that exception is caught below like a
                ' database error.
                .Parameters.AddWithValue("@Con_Text", Con.ToString)
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With

            ' The function returns False both here and after a caught insert error, because in
            ' that case it ends without a Return and yields the default Boolean.
            Return False

        Catch ex As OleDbException
            MessageBox.Show(ex.Source, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
        Finally
            conn.Dispose()
            conn = Nothing
            cmd.Dispose()
            cmd = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Checks whether Name is used by any row other than the one with ID IDNumber, so renaming a
    ''' row to its current name does not count as a clash; an error also ends with False.
    ''' </summary>
    Public Shared Function Name_Exist_Update(ByVal IDNumber As Integer, ByVal Name As String) As Boolean
        ' IDNumber is an Integer, so it is written into the SQL text directly, while the name goes
        ' through a parameter.
        Dim sql As String = "SELECT * FROM [_Connections] WHERE ID <>" & IDNumber & " AND Con_Name =@Con_Name;"
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim cmd As New OleDbCommand(sql, Conn)
        Dim Count As Integer = 0
        Try
            With cmd
                .Parameters.AddWithValue("@Con_Name", If(Name, String.Empty))
                .Connection.Open()
                Count = CInt(.ExecuteScalar())
                .Connection.Close()
            End With
            If Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
        Finally
            Conn.Dispose()
            Conn = Nothing
            cmd.Dispose()
            cmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns every stored connection with its ID, name and string, sorted by name, or Nothing if
    ''' the query fails.
    ''' </summary>
    Public Shared Function Get_Connections() As DataTable
        Dim sql As String = "SELECT ID, Con_Name, Con_String FROM [_Connections] ORDER BY Con_Name;"
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim DA As New OleDbDataAdapter(sql, conn)
        Dim DS As New DataSet
        Try
            DA.Fill(DS, "Data")
            Return DS.Tables(0)
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return Nothing
        Finally
            DS.Dispose()
            DS = Nothing
            DA.Dispose()
            DA = Nothing
            conn.Dispose()
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Deletes by name rather than by ID, so it removes every row with that name; returns True
    ''' whenever the statement runs.
    ''' </summary>
    Public Shared Function Delete_Connection(ByVal ConName As String) As Boolean
        Dim sql As String = "DELETE FROM [_Connections] WHERE Con_Name=@Con_Name;"
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim cmd As New OleDbCommand(sql, conn)

        Try
            With cmd
                .Parameters.AddWithValue("@Con_Name", If(ConName, String.Empty))
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With
            Return True
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Finally
            conn.Dispose()
            conn = Nothing
            cmd.Dispose()
            cmd = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Renames the row with the given ID; only Con_Name changes, and the stored connection string
    ''' is kept.
    ''' </summary>
    Public Shared Function Update_Connection(ByVal IDNumber As Integer, ByVal ConName As String) As Boolean
        Dim sql As String = "UPDATE _Connections SET Con_Name=@Con_Name WHERE (ID=" & IDNumber & ");"
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim cmd As New OleDbCommand(sql, conn)
        Try
            With cmd
                .Parameters.AddWithValue("@Con_Name", If(ConName, String.Empty))
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With
            Return True
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Finally
            conn.Dispose()
            conn = Nothing
            cmd.Dispose()
            cmd = Nothing
        End Try
    End Function
End Class
