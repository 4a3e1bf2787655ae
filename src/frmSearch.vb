''' <summary>Finds stored code by main group and by words in its sub group, alias, note and code.</summary>
Public Class frmSearch

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.window_tile
        cboMainGroup.Items.Add(String.Empty)
        cboMainGroup.Items.AddRange(MainGroups)
    End Sub

    ''' <summary>A word to look for anywhere in the field; empty stays empty, so it is left out.</summary>
    Private Function Pattern(ByVal Text As String) As String
        Return If(Text = String.Empty, String.Empty, "%" & Text & "%")
    End Function

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        DataGridView1.DataSource = clsSearch.Search_Code(cboMainGroup.Text, Pattern(txtSubGroup.Text), Pattern(txtAlias.Text), Pattern(txtNote.Text), Pattern(txtCode.Text),
                                                         chkSubGroup.Checked, chkAlias.Checked, chkNote.Checked, chkCode.Checked)
    End Sub

End Class
