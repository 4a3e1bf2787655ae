' Compacts Data.mdb in the folder from My.Settings.DB by having JRO write a compacted copy to
' Compress\Backup.mdb in the same folder, then replaces the original file with that copy. Any
' failure shows a warning that names the expected folder.
Imports JRO
Imports System.IO
Imports System.Windows.Forms

Public Class clsDataBase
    Public Shared Sub Compact_Database()
        Dim jet As JetEngine = New JetEngineClass
        Dim banner As String
        Dim Backup As String
        Dim oldFile As String
        Dim theProvider As String
        Dim theProviderB As String
        Dim theProviderBackUp As String

        theProvider = Replace("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb", ";Persist Security Info=False", "")
        theProviderB = theProvider & ";Mode=12;"

        Dim databaseEnd As String
        databaseEnd = Left(theProvider, Len(theProvider) - 8)

        banner = "Please check that the database is located in: " & vbNewLine & My.Settings.DB.ToString & _
                 vbNewLine & "or that the database is not in use elsewhere."
        theProviderBackUp = databaseEnd & "Compress\Backup.mdb;Mode=12;"

        ' Trimming 8 characters removed Data.mdb, and the first 45 characters are the prefix up to
        ' Data Source=, so for DB C:\App databaseEnd is ...Data Source=C:\App\ and Backup becomes
        ' C:\App\.
        Backup = Right(databaseEnd, Len(databaseEnd) - 45)
        oldFile = Backup & "Data.mdb"
        Backup = Backup & "Compress\Backup.mdb"

        Try
            jet.CompactDatabase(theProviderB, theProviderBackUp)
            ' The original is deleted first because File.Move fails when the destination file
            ' already exists.
            File.Delete(oldFile)
            File.Move(Backup, oldFile)

            MessageBox.Show("The database has successfully been compacted.", My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(banner, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            jet = Nothing
        End Try
    End Sub
End Class
