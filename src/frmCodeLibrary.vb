''' <summary>Browses the stored code by main group, sub group and alias; edits or deletes it.</summary>
Public Class frmCodeLibrary

    Private Sub frmCodeLibrary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.objects
        cboMainGroup.Items.AddRange(MainGroups)
    End Sub

    Private Sub cboMainGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMainGroup.SelectedIndexChanged
        cboSubGroup.DisplayMember = "Sub_Groups"
        ' Rebinding can itself raise cboSubGroup_SelectedIndexChanged. The explicit call below
        ' still refreshes the aliases when the sub group index does not change, for example when
        ' it stays 0 under a new main group.
        cboSubGroup.DataSource = clsCode.Get_SubGroups(cboMainGroup.Text)
        Update_Aliases()
    End Sub

    Private Sub cboSubGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSubGroup.SelectedIndexChanged
        Update_Aliases()
    End Sub

    ''' <summary>
    ''' Reloads the aliases of the current main and sub group from the two combo texts and leaves
    ''' nothing selected. Both selection changes and a delete rely on it, so the list and the boxes
    ''' never show a snippet of another group.
    ''' </summary>
    Private Sub Update_Aliases()
        lstAliases.DisplayMember = "Code_Name"
        lstAliases.DataSource = clsCode.Get_CodeName_Code(cboMainGroup.Text, cboSubGroup.Text)
        lstAliases.SelectedIndex = -1
        ' Binding may already have put the first alias's code in the boxes through
        ' lstAliases_SelectedIndexChanged. Clearing them after the index reset keeps them empty
        ' until the user chooses.
        txtCode.Text = String.Empty
        txtNote.Text = String.Empty
    End Sub

    Private Sub lstAliases_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAliases.SelectedIndexChanged
        ' Retrieve_Code_Text takes alias, sub group and main group in that order and hands its
        ' results back through modMain's CodeString and NoteString. They are read only when it
        ' returns True, so a failed read leaves the boxes as they were.
        If lstAliases.SelectedIndex >= 0 AndAlso clsCode.Retrieve_Code_Text(lstAliases.Text, cboSubGroup.Text, cboMainGroup.Text) Then
            txtCode.Text = CodeString
            txtNote.Text = NoteString
        End If
    End Sub

    ''' <summary>False, with a message, when no alias is chosen.</summary>
    Private Function Alias_Chosen() As Boolean
        If lstAliases.SelectedIndex >= 0 Then Return True
        Show_Message("Choose an alias first.")
        Return False
    End Function

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' AndAlso puts Alias_Chosen first, so without a chosen alias only its message appears and
        ' no update is attempted.
        If Alias_Chosen() AndAlso clsCode.UpDate_Record(txtCode.Text, txtNote.Text, lstAliases.Text, cboSubGroup.Text, cboMainGroup.Text) Then
            Show_Message("The code has been updated.")
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' After a successful delete the alias list is reloaded, which drops the removed alias and
        ' empties the code and note boxes.
        If Alias_Chosen() AndAlso clsCode.Delete_Record(lstAliases.Text, cboSubGroup.Text, cboMainGroup.Text) Then Update_Aliases()
    End Sub

End Class
