Imports System.Data.Common

''' <summary>Builds a connection string with an installed .NET data provider and stores it.</summary>
Public Class frmNETWizard

    Private Sub frmNETWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.systems
        ' Each registered provider is listed by its InvariantName, the key GetFactory expects in
        ' lstProviders_SelectedIndexChanged.
        For Each Row As DataRow In DbProviderFactories.GetFactoryClasses().Rows
            lstProviders.Items.Add(Row("InvariantName").ToString)
        Next
    End Sub

    Private Sub lstProviders_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstProviders.SelectedIndexChanged
        ' Cleared first, so a provider that throws leaves Nothing rather than the previous
        ' builder. The empty Catch lets the Nothing check below report failures and providers
        ' whose factory returns no builder alike.
        PropertyGrid1.SelectedObject = Nothing
        Try
            PropertyGrid1.SelectedObject = DbProviderFactories.GetFactory(lstProviders.Text).CreateConnectionStringBuilder()
        Catch ex As Exception
        End Try
        If PropertyGrid1.SelectedObject Is Nothing Then
            Show_Message("The provider " & lstProviders.Text & " can't build a connection string.")
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Builder As DbConnectionStringBuilder = TryCast(PropertyGrid1.SelectedObject, DbConnectionStringBuilder)
        ErrorProvider1.Clear()
        ' TryCast gives Nothing when no builder is shown. An empty ConnectionString means no
        ' property has been set yet.
        If Builder Is Nothing OrElse Builder.ConnectionString = String.Empty Then
            ErrorProvider1.SetError(PropertyGrid1, "Fill in the connection's properties.")
            Exit Sub
        End If
        ' Save_Connection checks the alias itself: it must be non-empty, at most 15 characters
        ' long, free of the characters it bans, and not already in use.
        Save_Connection(txtAlias.Text, Builder.ConnectionString)
    End Sub

End Class
