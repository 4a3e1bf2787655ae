''' <summary>Puts stored code of one main group into the VBE.</summary>
Public Class frmInsert

    ''' <summary>The main group whose code is offered, set before the form is shown.</summary>
    Public MainGroup As String = String.Empty

    Private Sub frmInsert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.paste
        Text = "Insert " & MainGroup
        cboSubGroup.DisplayMember = "Sub_Groups"
        ' Show_Insert_Code sets MainGroup before ShowDialog, so it is already known when Load
        ' builds the title and the sub group list.
        cboSubGroup.DataSource = clsVBACode.Get_SubGroups(MainGroup)
    End Sub

    Private Sub cboSubGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSubGroup.SelectedIndexChanged
        lstAliases.DisplayMember = "Aliases"
        ' Each item is a DataRowView whose Aliases column is shown and whose Code column
        ' lstAliases_SelectedIndexChanged reads. Clearing the index and the code box means Insert
        ' works only after an explicit choice.
        lstAliases.DataSource = clsInsert.Insert_Code(MainGroup, cboSubGroup.Text)
        lstAliases.SelectedIndex = -1
        txtCode.Text = String.Empty
    End Sub

    Private Sub lstAliases_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAliases.SelectedIndexChanged
        If lstAliases.SelectedIndex >= 0 Then txtCode.Text = CType(lstAliases.SelectedItem, DataRowView)("Code").ToString
    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        If lstAliases.SelectedIndex < 0 Then
            Show_Message("Choose the code to insert first.")
            Exit Sub
        End If
        ' The VBE is reached through the running add-in module's Excel application, so code goes
        ' into whatever project and pane are active in that Excel.
        Dim VBE As VBIDE.VBE = CType(AddinExpress.MSO.ADXAddinModule.CurrentInstance, AddinModule).ExcelApp.VBE
        ' Code of the Modules group becomes a new standard module in the active project; every
        ' other group is inserted into the active code pane.
        If MainGroup = "Modules" Then
            VBE.ActiveVBProject.VBComponents.Add(VBIDE.vbext_ComponentType.vbext_ct_StdModule).CodeModule.AddFromString(txtCode.Text)
        Else
            Dim StartLine, StartColumn, EndLine, EndColumn As Integer
            VBE.ActiveCodePane.GetSelection(StartLine, StartColumn, EndLine, EndColumn)
            VBE.ActiveCodePane.CodeModule.InsertLines(StartLine, txtCode.Text)
        End If
    End Sub

End Class
