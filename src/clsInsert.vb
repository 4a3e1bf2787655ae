' Fetches the names and texts of all code entries in one main group and sub group pair, sorted by
' name, as a table whose columns are aliased Aliases and Code; errors show a message box and yield
' Nothing.
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class clsInsert
    Public Shared Function Insert_Code(ByVal MainGroup As String, _
                                       ByVal SubGroup As String) As DataTable
        Dim sql As String = "SELECT Code_Name AS Aliases, Code_Text As Code FROM _Code" & _
                             " WHERE Main_Group=@Main_Group AND Sub_Group=" & _
                             "@Sub_Group ORDER BY Code_Name;"
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim da As New OleDbDataAdapter(sql, conn)
        Dim ds As New DataSet
        Try
            ' Unlike Get_CodeName_Code, there is no early exit for empty groups: a null group is
            ' sent as an empty string and the query still runs.
            da.SelectCommand.Parameters.AddWithValue("@Main_Group", If(MainGroup, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@Sub_Group", If(SubGroup, String.Empty))
            da.Fill(ds, "Data")
            Return ds.Tables(0)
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
    End Function
End Class
