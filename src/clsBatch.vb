' Deletes every [_Code] row belonging to one main group and sub group pair in a single DELETE
' statement, and reports any error in a message box with a False result instead of throwing.
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class clsBatch
    Public Shared Function Delete_Data(ByVal MGroup As String, _
                               ByVal SGroup As String) As Boolean

        Dim str As String = "DELETE FROM [_Code] WHERE Main_Group=@Main_Group AND Sub_Group=@Sub_Group;"
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim cmd As New OleDbCommand(str, conn)

        Try
            With cmd
                ' OleDb binds parameters by position, not by name, so they must be added in the
                ' same order as the placeholders in the SQL; a null group is sent as an empty
                ' string.
                .Parameters.AddWithValue("@Main_Group", If(MGroup, String.Empty))
                .Parameters.AddWithValue("@Sub_Group", If(SGroup, String.Empty))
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

            cmd.Dispose()
            cmd = Nothing
        End Try
    End Function
End Class
