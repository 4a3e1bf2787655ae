''' <summary>Deletes every snippet of one sub group at once.</summary>
Public Class frmBatch

    Private Sub frmBatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.symbol_configuration
        cboMainGroup.Items.AddRange(MainGroups)
    End Sub

    Private Sub cboMainGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMainGroup.SelectedIndexChanged
        lstSubGroups.DisplayMember = "Sub_Groups"
        lstSubGroups.DataSource = clsCode.Get_SubGroups(cboMainGroup.Text)
        ' Binding a data source selects its first row, so the index is cleared here and
        ' btnDelete_Click then demands a sub group the user picked.
        lstSubGroups.SelectedIndex = -1
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If lstSubGroups.SelectedIndex < 0 Then
            Show_Message("Choose a sub group first.")
            Exit Sub
        End If
        ' Only a Yes answer reaches clsBatch.Delete_Data, and the success message shows only when
        ' that call returns True.
        If MessageBox.Show("Delete all the code of " & cboMainGroup.Text & " / " & lstSubGroups.Text & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        If clsBatch.Delete_Data(cboMainGroup.Text, lstSubGroups.Text) Then
            Show_Message("The code of " & lstSubGroups.Text & " has been deleted.")
        End If
    End Sub

End Class
