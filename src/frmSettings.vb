''' <summary>Adds, renames and deletes the sub groups of a main group.</summary>
Public Class frmSettings

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.symbol_configuration
        cboMainGroup.Items.AddRange(MainGroups)
    End Sub

    ''' <summary>
    ''' Handles the main group change with no parameters and is also called after every add, rename
    ''' and delete, so the list always shows the stored sub groups with nothing selected.
    ''' </summary>
    Private Sub Update_List() Handles cboMainGroup.SelectedIndexChanged
        lstSubGroups.DisplayMember = "Sub_Groups"
        lstSubGroups.DataSource = clsVBACode.Get_SubGroups(cboMainGroup.Text)
        lstSubGroups.SelectedIndex = -1
    End Sub

    ''' <summary>True when a main group is chosen and the name is not empty; else points it out.</summary>
    Private Function Name_Given() As Boolean
        ' Only one problem is marked at a time. A missing main group is reported before a missing
        ' name, and True comes back only when both are present.
        ErrorProvider1.Clear()
        If cboMainGroup.SelectedIndex < 0 Then
            ErrorProvider1.SetError(cboMainGroup, "Choose a main group.")
        ElseIf txtName.Text.Trim = String.Empty Then
            ErrorProvider1.SetError(txtName, "Enter a name.")
        Else
            Return True
        End If
        Return False
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If Not Name_Given() Then Exit Sub
        ' A False from Add_SubGroup is reported as a duplicate. The list is reloaded either way.
        If Not clsVBACode.Add_SubGroup(txtName.Text.Trim, cboMainGroup.Text) Then Show_Message("The sub group " & txtName.Text.Trim & " already exists.")
        Update_List()
    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If Not Name_Given() Then Exit Sub
        ' Name_Given has already cleared old marks, so this one stays visible. Rename needs both
        ' the new name and the selected sub group.
        If lstSubGroups.SelectedIndex < 0 Then
            ErrorProvider1.SetError(lstSubGroups, "Choose the sub group to rename.")
            Exit Sub
        End If
        ' Update_Record gets the new name first, then the selected old name and the main group.
        If Not clsVBACode.Update_Record(txtName.Text.Trim, lstSubGroups.Text, cboMainGroup.Text) Then Show_Message("The sub group " & txtName.Text.Trim & " already exists.")
        Update_List()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Delete needs no name, so it clears the marks itself instead of calling Name_Given.
        ErrorProvider1.Clear()
        If lstSubGroups.SelectedIndex < 0 Then
            ErrorProvider1.SetError(lstSubGroups, "Choose the sub group to delete.")
            Exit Sub
        End If
        ' Delete_SubGroup runs first. Its False shows the message only when it has set modMain's
        ' Status, and Status is reset so a later failure of another kind is not reported as
        ' remaining code.
        If Not clsVBACode.Delete_SubGroup(cboMainGroup.Text, lstSubGroups.Text) AndAlso Status Then
            Status = False
            Show_Message("The sub group " & lstSubGroups.Text & " still holds code; delete that first.")
        End If
        Update_List()
    End Sub

End Class
