' Stand-in for Windows' Data Link Properties dialog (MSDASC, ProgId "DataLinks"): a plain dialog
' that asks for an OLE DB connection string.
Imports System.Runtime.InteropServices

Namespace MSDASC

    <ProgId("DataLinks")>
    Public Class DataLinks

        ''' <summary>Returns an object whose ConnectionString was typed in, or Nothing on Cancel.</summary>
        Public Function PromptNew() As Object
            Using form As New Form(), box As New TextBox(), ok As New Button(), cancel As New Button()
                form.Text = "Data Link Properties"
                form.ClientSize = New Drawing.Size(420, 80)
                form.FormBorderStyle = FormBorderStyle.FixedDialog
                form.StartPosition = FormStartPosition.CenterScreen
                box.Name = "ConnectionString"
                box.SetBounds(12, 12, 396, 20)
                ok.Text = "OK"
                ok.DialogResult = DialogResult.OK
                ok.SetBounds(252, 45, 75, 23)
                cancel.Text = "Cancel"
                cancel.DialogResult = DialogResult.Cancel
                cancel.SetBounds(333, 45, 75, 23)
                form.Controls.AddRange({box, ok, cancel})
                form.AcceptButton = ok
                form.CancelButton = cancel
                If form.ShowDialog() <> DialogResult.OK Then Return Nothing
                Return New Connection With {.ConnectionString = box.Text}
            End Using
        End Function
    End Class

    ''' <summary>What PromptNew hands back, like ADO's Connection.</summary>
    Public Class Connection
        Public Property ConnectionString As String
    End Class

End Namespace
