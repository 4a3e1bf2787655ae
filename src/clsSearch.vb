' Builds and runs a filtered search over the [_Code] table of the Access database whose folder
' comes from My.Settings.DB, and returns the matches as a DataTable. Each non-empty search term
' adds one condition, and the conditions are joined with AND. Four flags switch their terms
' between LIKE and NOT LIKE, while the main group is always matched exactly. Failures are shown in
' a message box instead of being thrown.
Imports System.Windows.Forms

Public Class clsSearch

    ''' <summary>
    ''' An empty or Nothing argument skips its filter, because VB string comparison treats Nothing
    ''' as empty, so with all five empty every row is returned. Checked1 governs Sub_Group, Checked2
    ''' governs Code_Name, Checked3 governs Code_Note and Checked4 governs Code_Text. Values reach
    ''' LIKE unchanged, so any wildcards must already be in the caller's text.
    ''' </summary>
    Public Overloads Shared Function Search_Code(ByVal MainG As String, ByVal SubG As String, ByVal Name As String, ByVal Note As String, ByVal Code As String, Optional ByVal Checked1 As Boolean = True, Optional ByVal Checked2 As Boolean = True, Optional ByVal Checked3 As Boolean = True, Optional ByVal Checked4 As Boolean = True) As DataTable

        Dim sMainG As String = MainG
        Dim sSubG As String = SubG
        Dim sName As String = Name
        Dim sNote As String = Note
        Dim sCode As String = Code

        Dim sb1 As String = String.Empty
        Dim sb2 As String = String.Empty
        Dim sb3 As String = String.Empty
        Dim sb4 As String = String.Empty

        If Checked1 Then
            sb1 = "LIKE"
        Else
            sb1 = "NOT LIKE"
        End If


        If Checked2 Then
            sb2 = "LIKE"
        Else
            sb2 = "NOT LIKE"
        End If

        If Checked3 Then
            sb3 = "LIKE"
        Else
            sb3 = "NOT LIKE"
        End If

        If Checked4 Then
            sb4 = "LIKE"
        Else
            sb4 = "NOT LIKE"
        End If


        Dim strSQL As String = String.Empty
        strSQL = "SELECT Main_Group AS [Main Groups], Sub_Group AS [Sub Groups], Code_Name AS Aliases, Code_Note AS Notes, Code_Text AS Code FROM [_Code]"


        If sCode <> String.Empty Then
            strSQL &= " WHERE Code_Text " & sb4 & " @Code_Text"
        End If

        ' Whether WHERE is already present decides the joining keyword. For example, with only
        ' Note and MainG set the query gets " WHERE Code_Note LIKE @Code_Note AND
        ' Main_Group=@Main_Group".
        If InStr(strSQL, "WHERE") > 0 Then
            If sNote <> String.Empty Then
                strSQL &= " AND Code_Note " & sb3 & " @Code_Note"
            End If
        Else
            If sNote <> String.Empty Then
                strSQL &= " WHERE Code_Note " & sb3 & " @Code_Note"
            End If
        End If

        If InStr(strSQL, "WHERE") > 0 Then
            If sName <> String.Empty Then
                strSQL &= " AND Code_Name " & sb2 & " @Code_Name"
            End If
        Else
            If sName <> String.Empty Then
                strSQL &= " WHERE Code_Name " & sb2 & " @Code_Name"
            End If
        End If
        If InStr(strSQL, "WHERE") > 0 Then
            If sSubG <> String.Empty Then
                strSQL &= " AND Sub_Group " & sb1 & " @Sub_Group"
            End If
        Else
            If sSubG <> String.Empty Then
                strSQL &= " WHERE Sub_Group " & sb1 & " @Sub_Group"
            End If
        End If
        If InStr(strSQL, "WHERE") > 0 Then
            If sMainG <> String.Empty Then
                strSQL &= " AND Main_Group=@Main_Group"
            End If
        Else
            If sMainG <> String.Empty Then
                strSQL &= " WHERE Main_Group=@Main_Group"
            End If
        End If

        strSQL &= " ORDER BY Main_Group, Sub_Group, Code_Name;"


        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.DB.ToString & "\Data.mdb")
        Dim DA As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(strSQL, DB)
        Dim DS As DataSet = New DataSet()

        ' The OleDb provider binds parameters by position, not by name, so they are added in
        ' exactly the order the conditions were appended above: code, note, name, sub group, then
        ' main group.
        With DA.SelectCommand.Parameters
            If sCode <> String.Empty Then .AddWithValue("@Code_Text", sCode)
            If sNote <> String.Empty Then .AddWithValue("@Code_Note", sNote)
            If sName <> String.Empty Then .AddWithValue("@Code_Name", sName)
            If sSubG <> String.Empty Then .AddWithValue("@Sub_Group", sSubG)
            If sMainG <> String.Empty Then .AddWithValue("@Main_Group", sMainG)
        End With


        Try

            ' Fill opens and closes the connection itself. The result is the single table named
            ' Data, or Nothing after an error has been shown.
            DA.Fill(DS, "Data")
            Search_Code = DS.Tables(0)


        Catch ex As OleDb.OleDbException
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Search_Code = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString())
            Search_Code = Nothing
        Finally
            DB.Dispose()
            DB = Nothing
        End Try


    End Function


End Class
