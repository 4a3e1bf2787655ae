''' <summary>Stores the code handed in by modMain under the main group shown in lblMainGroup.</summary>
Public Class frmCopyCode

    Private Sub frmCopyCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.paste
        cboSubGroup.DisplayMember = "Sub_Groups"
        ' modMain.Show_Copy_Code sets lblMainGroup before ShowDialog, and Load runs only then, so
        ' the sub groups listed belong to the main group that was handed in.
        cboSubGroup.DataSource = clsVBACode.Get_SubGroups(lblMainGroup.Text)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Clears the marks of the last attempt, so each click shows at most the one error that
        ' stopped it.
        ErrorProvider1.Clear()
        If txtAlias.Text.Trim = String.Empty Then
            ErrorProvider1.SetError(txtAlias, "Enter an alias.")
            Exit Sub
        End If
        If cboSubGroup.SelectedIndex < 0 Then
            ErrorProvider1.SetError(cboSubGroup, "Choose a sub group.")
            Exit Sub
        End If
        ' Emptiness was tested on the trimmed alias, but the alias goes to Alias_Exist and
        ' Insert_Code_DB exactly as typed.
        If clsVBACode.Alias_Exist(lblMainGroup.Text, cboSubGroup.Text, txtAlias.Text) Then
            Show_Message("The sub group already holds the alias " & txtAlias.Text & ".")
            Exit Sub
        End If
        ' The form closes only after a successful insert, so on failure the user's input stays for
        ' another try.
        If clsVBACode.Insert_Code_DB(lblMainGroup.Text, cboSubGroup.Text, txtAlias.Text, txtNote.Text, txtCode.Text) Then
            Show_Message("The code has been stored in the library.")
            Close()
        End If
    End Sub

End Class
