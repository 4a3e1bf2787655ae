' Reads and maintains rows of the [_Code] table in the Jet database in the folder named by
' My.Settings.DB, where each row is keyed by main group, sub group and code name, and also lists
' the sub groups stored for a main group. Each method opens its own connection, runs one
' parameterized statement and disposes that connection, so no connection is shared between calls.
' Errors are shown in a message box and become a False or Nothing result. Retrieve_Code_Text hands
' back its data through CodeString and NoteString rather than through its return value.
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class clsCode
    ''' <summary>
    ''' Looks up one code entry and, on a match, copies its text and note into CodeString and
    ''' NoteString; returns True only when a row was found.
    ''' </summary>
    Public Shared Function Retrieve_Code_Text(ByVal CodeName As String, _
                                       ByVal SGroup As String, _
                                       ByVal MGroup As String) As Boolean

        Dim sql As String = "SELECT Code_Note, Code_Text FROM [_Code] WHERE Code_Name=@Code_Name AND " & _
                            "Sub_Group=@Sub_Group AND Main_Group=@Main_Group;"

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Cmd As New OleDbCommand(sql, conn)
        Dim DR As OleDbDataReader

        ' These are added in the same order as the placeholders in the SQL, because OleDb matches
        ' parameters by position.
        Cmd.Parameters.AddWithValue("@Code_Name", If(CodeName, String.Empty))
        Cmd.Parameters.AddWithValue("@Sub_Group", If(SGroup, String.Empty))
        Cmd.Parameters.AddWithValue("@Main_Group", If(MGroup, String.Empty))
        ' Opening the connection and executing the reader happen before the Try, so a failure here
        ' reaches the caller rather than the message box handlers.
        conn.Open()
        DR = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            ' Only the first matching row is used, and any further rows with the same keys are
            ' ignored.
            DR.Read()
            If DR.HasRows Then
                ' Column indexes follow the SELECT list: index 0 is Code_Note and index 1 is
                ' Code_Text.
                CodeString = DR(1).ToString
                NoteString = DR(0).ToString
                Return True
            Else
                Return False
            End If
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Finally
            conn.Dispose()
            conn = Nothing

            DR = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Deletes the code entry identified by all three keys, and returns True whenever the statement
    ''' runs, even if no row matched.
    ''' </summary>
    Public Shared Function Delete_Record(ByVal CodeName As String, _
                                       ByVal SubGroup As String, _
                                       ByVal MainGroup As String) As Boolean
        Dim sql As String = "DELETE FROM [_Code] WHERE Main_Group=@Main_Group AND Sub_Group=@Sub_Group" & _
                            " AND Code_Name=@Code_Name;"

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Cmd As New OleDbCommand(sql, conn)

        Try
            With Cmd
                ' The order here is Main_Group, Sub_Group, Code_Name, matching the WHERE clause,
                ' and OleDb binds the values by that order.
                .Parameters.AddWithValue("@Main_Group", If(MainGroup, String.Empty))
                .Parameters.AddWithValue("@Sub_Group", If(SubGroup, String.Empty))
                .Parameters.AddWithValue("@Code_Name", If(CodeName, String.Empty))
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With
            Return True
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Finally
            conn.Dispose()
            conn = Nothing

            Cmd.Dispose()
            Cmd = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Overwrites the text and note of the entry identified by code name, sub group and main group;
    ''' like Delete_Record, it reports True even when no row matched.
    ''' </summary>
    Public Shared Function UpDate_Record(ByVal CodeText As String, _
                                         ByVal Note As String, _
                                         ByVal Codename As String, _
                                         ByVal SubGroup As String, _
                                         ByVal MainGroup As String) As Boolean
        Dim sql As String = "UPDATE [_Code] SET Code_Text=@Code_Text, Code_Note=@Code_Note" & " " & "WHERE Main_Group=@Main_Group AND Sub_Group=@Sub_Group" & _
                            " AND Code_Name=@Code_Name;"

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim Cmd As New OleDbCommand(sql, conn)

        Try
            With Cmd
                ' The two SET values come first because they precede the WHERE placeholders in the
                ' SQL; moving them would bind text values to the key columns.
                .Parameters.AddWithValue("@Code_Text", CodeText)
                .Parameters.AddWithValue("@Code_Note", If(Note, String.Empty))
                .Parameters.AddWithValue("@Main_Group", If(MainGroup, String.Empty))
                .Parameters.AddWithValue("@Sub_Group", If(SubGroup, String.Empty))
                .Parameters.AddWithValue("@Code_Name", If(Codename, String.Empty))
                .Connection.Open()
                .ExecuteNonQuery()
                .Connection.Close()
            End With
            Return True
        Catch ex As OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
            Return False
        Finally
            conn.Dispose()
            conn = Nothing

            Cmd.Dispose()
            Cmd = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns a one-column table of code names for a group pair, sorted by name, or Nothing when
    ''' either group is empty or the query fails.
    ''' </summary>
    Public Shared Function Get_CodeName_Code(ByVal MainGroup As String, _
                                             ByVal SubGroup As String) As DataTable
        Dim sql As String = "SELECT Code_Name FROM [_Code] WHERE Main_Group=" & _
        "@Main_Group AND Sub_Group=@Sub_Group ORDER BY Code_Name;"

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim DA As New OleDbDataAdapter(sql, conn)
        Dim DS As New DataSet

        ' In VB a Nothing string compares equal to String.Empty, so null groups also take this
        ' early exit; Or evaluates both sides, which makes no difference for these comparisons.
        If MainGroup = String.Empty Or SubGroup = String.Empty Then
            Return Nothing
        Else
            Try
                DA.SelectCommand.Parameters.AddWithValue("@Main_Group", MainGroup)
                DA.SelectCommand.Parameters.AddWithValue("@Sub_Group", SubGroup)
                ' Fill opens and closes the connection itself and loads the rows into a table
                ' named Data, which is the only table in DS and so is Tables(0).
                DA.Fill(DS, "Data")
                Return DS.Tables(0)
            Catch ex As OleDbException
                MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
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
        End If
    End Function
    ''' <summary>
    ''' Returns the sorted sub group names stored in [_SubGroups] for a main group, or Nothing for
    ''' an empty main group or a failed query.
    ''' </summary>
    Public Shared Function Get_SubGroups(ByVal MainGroup As String) As DataTable
        Dim sql As String = "Select Sub_Groups FROM [_SubGroups]" & "WHERE Main_Groups =@Main_Groups ORDER BY Sub_Groups"
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim DA As New OleDbDataAdapter(sql, conn)
        Dim DS As New DataSet
        If MainGroup = String.Empty Then
            Return Nothing
        Else
            Try
                ' The single parameter fills the @Main_Groups placeholder, and the result table is
                ' named Data as in the other lookups.
                DA.SelectCommand.Parameters.AddWithValue("@Main_Groups", MainGroup)
                DA.Fill(DS, "Data")
                Return DS.Tables(0)
            Catch ex As OleDbException
                MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
                Return Nothing
            Finally
                conn.Dispose()
                conn = Nothing
            End Try
        End If
    End Function
End Class
