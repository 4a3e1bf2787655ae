' Stores and manages code snippets and their sub groups in the Access database under the
' My.Settings.DB folder, using two tables. [_Code] holds snippets keyed by main group, sub group
' and name, and [_SubGroups] lists the sub groups of each main group. Every method opens its own
' connection, runs parameterised commands, shows any exception in a message box and reports
' failure as False or Nothing rather than throwing. Sub group maintenance keeps the two tables in
' step: deleting is refused while snippets still use the sub group, and renaming updates both
' tables.
Imports System.Windows.Forms

Public Class clsVBACode


    ''' <summary>
    ''' Adds one snippet row and returns True once the insert has run. Nothing for any group, name
    ''' or note is stored as an empty string. A Nothing Code fails at ToString and ends in the
    ''' general handler, which returns False. Parameters are added in the column order of the VALUES
    ''' list because OleDb binds them by position.
    ''' </summary>
    Public Shared Function Insert_Code_DB(ByVal MGroup As String, ByVal SGroup As String, ByVal Name As String, ByVal Note As String, ByVal Code As String) As Boolean

        Dim strSql As String = "INSERT INTO [_Code] (Main_Group,Sub_Group,Code_Name,Code_Note,Code_Text) VALUES(@Main_Group,@Sub_Group,@Code_Name,@Code_Note,@Code_Text );"

        ' The database path is the folder in My.Settings.DB with Data.mdb appended, opened through
        ' the Jet 4.0 OLE DB provider, and each method builds this same string.
        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Comm As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, DB)

        Try


            With Comm
                .Parameters.AddWithValue("@Main_Group", If(MGroup, String.Empty))
                .Parameters.AddWithValue("@Sub_Group", If(SGroup, String.Empty))
                .Parameters.AddWithValue("@Code_Name", If(Name, String.Empty))
                .Parameters.AddWithValue("@Code_Note", If(Note, String.Empty))
                .Parameters.AddWithValue("@Code_Text", Code.ToString)
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With

            Insert_Code_DB = True
        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Insert_Code_DB = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Insert_Code_DB = False
        Finally
            ' This cleanup runs on success and on failure alike, after whichever handler has set
            ' the result.
            DB.Dispose()
            DB = Nothing
            Comm.Dispose()
            Comm = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a snippet with the same main group, sub group and name is already stored,
    ''' matching Nothing arguments as empty strings. The Finally cleanup below still runs after
    ''' either Exit Function.
    ''' </summary>
    Public Shared Function Alias_Exist(ByVal MGroup As String, ByVal SGroup As String, ByVal Name As String) As Boolean

        Dim strSql As String = "SELECT * FROM [_Code] WHERE Main_Group=@Main_Group AND Sub_Group=@Sub_Group AND Code_Name=@Code_Name;"

        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Comm As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, DB)

        Dim c As Integer = 0


        Try

            With Comm
                .Parameters.AddWithValue("@Main_Group", If(MGroup, String.Empty))
                .Parameters.AddWithValue("@Sub_Group", If(SGroup, String.Empty))
                .Parameters.AddWithValue("@Code_Name", If(Name, String.Empty))
                .Connection.Open()
                c = .ExecuteScalar()
                .Connection.Close()
            End With

            ' True is returned only when a row matches. A failed lookup returns False.
            If c > 0 Then

                Alias_Exist = True
                Exit Function
            Else
                Alias_Exist = False
                Exit Function
            End If

        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Alias_Exist = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Alias_Exist = False
        Finally
            DB.Dispose()
            DB = Nothing
            Comm.Dispose()
            Comm = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removes a sub group from [_SubGroups] only when no snippet in [_Code] still refers to it
    ''' under the same main group. False is returned both when rows remain and after an error, so
    ''' the caller cannot tell the two apart from the result alone. Both commands share one
    ''' connection, which is opened and closed around each command.
    ''' </summary>
    Public Shared Function Delete_SubGroup(ByVal MainGroup As String, ByVal SubGroup As String) As Boolean

        Dim strSql As String = "SELECT COUNT(*) FROM [_Code] WHERE Sub_Group =@Sub_Group AND Main_Group=@Main_Group;"
        Dim strSql2 As String = "DELETE FROM [_SubGroups] WHERE Sub_Groups=@Sub_Groups AND Main_Groups=@Main_Groups;"

        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Comm As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, DB)
        Dim Comm2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql2, DB)
        Dim FoundRows As Integer = 0


        Try

            With Comm
                .Parameters.AddWithValue("@Sub_Group", If(SubGroup, String.Empty))
                .Parameters.AddWithValue("@Main_Group", If(MainGroup, String.Empty))
                .Connection.Open()
                FoundRows = .ExecuteScalar()
                .Connection.Close()
            End With

            ' At least one snippet still uses the sub group, for example FoundRows = 3, so the
            ' delete is skipped. The Finally block still disposes both commands and the
            ' connection.
            If FoundRows > 0 Then
                Status = True
                Delete_SubGroup = False
                Exit Function
            End If

            ' [_SubGroups] uses the plural column names Sub_Groups and Main_Groups, unlike
            ' [_Code].
            With Comm2
                .Parameters.AddWithValue("@Sub_Groups", If(SubGroup, String.Empty))
                .Parameters.AddWithValue("@Main_Groups", If(MainGroup, String.Empty))
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With

            Delete_SubGroup = True
        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Delete_SubGroup = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Delete_SubGroup = False
        Finally
            DB.Dispose()
            DB = Nothing
            Comm.Dispose()
            Comm = Nothing
            Comm2.Dispose()
            Comm2 = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Renames sub group OldName to NewName within one main group. It first refuses when NewName
    ''' already exists there, then rewrites both [_SubGroups] and every [_Code] row that used the
    ''' old name.
    ''' </summary>
    Public Shared Function Update_Record(ByVal NewName As String, ByVal OldName As String, ByVal MainGroup As String) As Boolean

        Dim strSql As String = "SELECT COUNT(*) FROM [_SubGroups] WHERE Sub_Groups =@Sub_Groups AND Main_Groups=@Main_Groups;"

        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Comm As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, DB)
        Dim FoundRows As Integer = 0


        Try

            With Comm
                .Parameters.AddWithValue("@Sub_Groups", If(NewName, String.Empty))
                .Parameters.AddWithValue("@Main_Groups", If(MainGroup, String.Empty))
                .Connection.Open()
                FoundRows = .ExecuteScalar()
                .Connection.Close()
            End With

            ' NewName is already taken under this main group, so nothing is changed and False is
            ' returned.
            If FoundRows > 0 Then


                Update_Record = False
                Exit Function
            End If


        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Update_Record = False
            Exit Function
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Update_Record = False
            Exit Function
        Finally
            ' Only the check command is disposed here, and the connection stays alive because the
            ' update commands below reuse it.
            Comm.Dispose()
            Comm = Nothing
        End Try

        Dim strSql2 As String = "UPDATE [_SubGroups] SET Sub_Groups=@NewName WHERE Sub_Groups=@OldName AND Main_Groups=@Main_Groups;"
        Dim strSql3 As String = "UPDATE [_Code] SET Sub_Group=@NewName WHERE Sub_Group=@OldName AND Main_Group=@Main_Group;"

        Dim Comm2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql2, DB)
        Dim Comm3 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql3, DB)


        Try

            With Comm2
                .Parameters.AddWithValue("@NewName", If(NewName, String.Empty))
                .Parameters.AddWithValue("@OldName", If(OldName, String.Empty))
                .Parameters.AddWithValue("@Main_Groups", If(MainGroup, String.Empty))
                ' The connection opened here stays open for Comm3, which runs next without opening
                ' it and closes it afterwards. Reordering these blocks or closing the connection
                ' between them would make the second update fail on a closed connection.
                .Connection.Open()
                .ExecuteNonQuery()
            End With

            With Comm3
                ' Parameters follow the SQL placeholder order of new name, old name, then main
                ' group, because OleDb binds them by position.
                .Parameters.AddWithValue("@NewName", If(NewName, String.Empty))
                .Parameters.AddWithValue("@OldName", If(OldName, String.Empty))
                .Parameters.AddWithValue("@Main_Group", If(MainGroup, String.Empty))
                .ExecuteNonQuery()
                .Connection.Close()
            End With

            Update_Record = True
        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Update_Record = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Update_Record = False
        Finally
            DB.Dispose()
            DB = Nothing
            Comm2.Dispose()
            Comm2 = Nothing
            Comm3.Dispose()
            Comm3 = Nothing

        End Try
    End Function


    ''' <summary>
    ''' Adds a sub group under a main group unless the lookup finds a matching row, in which case
    ''' nothing is inserted and False is returned. Nothing arguments are stored as empty strings.
    ''' </summary>
    Public Shared Function Add_SubGroup(ByVal NewName As String, ByVal MainGroup As String) As Boolean

        Dim strSql As String = "SELECT * FROM [_SubGroups] WHERE Sub_Groups =@Sub_Groups AND Main_Groups=@Main_Groups;"
        Dim strSql2 As String = "INSERT INTO [_SubGroups] (Sub_Groups, Main_Groups) VALUES(@Sub_Groups,@Main_Groups);"

        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Comm As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, DB)
        Dim Comm2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql2, DB)
        Dim FoundRows As Integer = 0


        Try

            With Comm
                .Parameters.AddWithValue("@Sub_Groups", If(NewName, String.Empty))
                .Parameters.AddWithValue("@Main_Groups", If(MainGroup, String.Empty))
                .Connection.Open()
                FoundRows = .ExecuteScalar()
                .Connection.Close()
            End With

            If FoundRows > 0 Then

                Add_SubGroup = False
                Exit Function
            End If

            ' The insert runs only after the check has closed the shared connection, which is then
            ' opened again for this command.
            With Comm2
                .Parameters.AddWithValue("@Sub_Groups", If(NewName, String.Empty))
                .Parameters.AddWithValue("@Main_Groups", If(MainGroup, String.Empty))
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With

            Add_SubGroup = True

        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Add_SubGroup = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Add_SubGroup = False
        Finally
            DB.Dispose()
            DB = Nothing
            Comm.Dispose()
            Comm = Nothing
            Comm2.Dispose()
            Comm2 = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists the sub groups of one main group sorted by name, as the table named Data. Fill opens
    ''' and closes the connection itself, and Nothing is returned after an error has been shown.
    ''' </summary>
    Public Shared Function Get_SubGroups(ByVal MainGroup As String) As DataTable

        Dim strSql As String = "SELECT * FROM [_SubGroups] WHERE Main_Groups=@Main_Groups ORDER BY Sub_Groups;"

        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")

        Dim DA As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(strSql, DB)
        Dim DS As DataSet = New DataSet()

        DA.SelectCommand.Parameters.AddWithValue("@Main_Groups", If(MainGroup, String.Empty))

        Try
            DA.Fill(DS, "Data")
            Get_SubGroups = DS.Tables(0)
        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Get_SubGroups = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Get_SubGroups = Nothing
        Finally
            DB.Dispose()
            DB = Nothing
        End Try

    End Function

End Class
