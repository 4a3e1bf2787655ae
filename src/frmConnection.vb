' Lists stored connections in a grid and lets the user rename, delete or copy them, passing each
' change straight to the shared clsConnection methods. Update_Grid binds the grid to
' clsConnection.Get_Connections on load and again after a delete, and every handler assumes
' columns 0, 1 and 2 hold the ID, alias and connection string. Renaming depends on event order:
' BeforeColEdit saves the current alias, and AfterColUpdate writes it back into the cell if the
' new name is rejected.
Imports C1.Win.C1TrueDBGrid

Public Class frmConnection

#Region "Declaration & Variables information"

    ''' <summary>
    ''' Alias as it stood when editing began; set only by BeforeColEdit and read by AfterColUpdate
    ''' to undo a rejected rename.
    ''' </summary>
    Private m_Name As String = String.Empty

#End Region

#Region "General procedures ..."

    Private Sub frmConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '* Set icon
        Icon = My.Resources.systems

        Update_Grid()

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Call Visit_Link()
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        '* Delete the selected connection from the database

        Dim m_Name As String = ""
        Dim m_Row As Integer

        m_Row = C1TrueDBGrid1.Row
        ' The local m_Name hides the field of the same name, so a delete leaves the alias saved
        ' for an edit untouched.
        m_Name = C1TrueDBGrid1.Columns(1).CellText(m_Row).ToString

        ' In Visual Basic an empty string equals Nothing, so an empty alias cell also ends the
        ' delete here.
        If m_Name = Nothing Then
            Exit Sub
        End If

        Try
            ' The grid is rebuilt and the message shown only when the delete returns True; on
            ' False nothing on screen changes.
            If clsConnection.Delete_Connection(m_Name) = True Then
                Update_Grid()
                MessageBox.Show("The record has been deleted from the database.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        '* Copy the selected connection into the clipboard

        Dim m_String As String = ""
        Dim m_Row As Integer = 0
        Dim m_Msg As String = ""

        Try
            m_Msg = "The connection string has been copied to the clipboard."
            m_String = String.Empty
            m_Row = 0
            ' Each selected row overwrites m_String, so with several rows selected only the last
            ' one's connection string is copied; with none it stays empty and the method exits
            ' below.
            For Each m_Row In C1TrueDBGrid1.SelectedRows
                m_String = CStr(C1TrueDBGrid1.Columns(2).CellValue(m_Row))
            Next

            If m_String = Nothing Then Exit Sub

            Clipboard.Clear()
            Clipboard.SetText(m_String)
            Clipboard.GetDataObject()
            MessageBox.Show(m_Msg, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.Title.ToString)
        Finally
        End Try

    End Sub

    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate

        Dim m_ID As Integer = 0
        Dim m_NewName As String = ""
        Dim m_Row As Integer
        Dim m_Illegal As String = " !@#$%^&*()/"""

        m_Row = C1TrueDBGrid1.Row
        ' Column 0 is hidden by Update_Grid but is still read here for the ID that both
        ' clsConnection calls take.
        m_ID = CInt(C1TrueDBGrid1.Columns(0).CellValue(m_Row))
        m_NewName = C1TrueDBGrid1.Columns(1).CellText(m_Row).ToString

        '* Validation

        If m_NewName.Length > 15 Then
            ' Names over 15 characters are refused: a 16-character name sets the error icon, and
            ' the cell is reset to the alias saved before the edit.
            ErrorProvider1.SetError(C1TrueDBGrid1, "The name is too long.")
            C1TrueDBGrid1.Columns(1).Value = m_Name
            Exit Sub
        End If

        Try
            ' Each listed character, including the space and the double quote, is tested in turn;
            ' the first match rejects the name and restores the old alias.
            For Each m_Char As Char In m_Illegal

                If m_NewName.Contains(CStr(m_Char)) Then
                    ErrorProvider1.SetError(C1TrueDBGrid1, "Contains invalid character.")
                    C1TrueDBGrid1.Columns(1).Value = m_Name
                    Exit Sub
                End If
            Next

            '* Updating name

            If clsConnection.Name_Exist_Update(m_ID, m_NewName) = False Then
                ' The rename is saved only when Name_Exist_Update returns False; on True the old
                ' alias is put back and the alias column is sorted descending, with no error
                ' shown.
                clsConnection.Update_Connection(m_ID, m_NewName)
            Else
                C1TrueDBGrid1.Columns(1).Value = m_Name
                C1TrueDBGrid1.Columns(1).SortDirection = SortDirEnum.Descending
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, My.Application.Info.Title.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
        End Try

    End Sub

    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit

        '* Name before edit
        Dim m_Row As Integer

        m_Row = C1TrueDBGrid1.Row
        ' This runs before each edit, so AfterColUpdate has the previous alias to restore;
        ' clearing the error removes any icon left by an earlier rejected edit.
        m_Name = C1TrueDBGrid1.Columns(1).CellText(m_Row).ToString

        ErrorProvider1.SetError(C1TrueDBGrid1, "")

    End Sub

#End Region

#Region "Grid procedures ..."

    Private Sub Update_Grid()

        With C1TrueDBGrid1

            ' Captions and display settings are set again after each bind, because this method
            ' runs on load and after every delete.
            .DataSource = clsConnection.Get_Connections
            .Columns(1).Caption = "Aliases"
            .Columns(2).Caption = "Connection Strings"

            With .Splits(0)
                .VerticalScrollGroup = 1
                .VScrollBar.Style = ScrollBarStyleEnum.Automatic
                .VScrollBar.Width = 17
                .DisplayColumns(0).Visible = False              'Don't select this column
                'Select the name column
                With .DisplayColumns(1)
                    .Width = 100
                    With .HeadingStyle
                        .BackColor = Color.LightYellow
                        .ForeColor = Color.Navy
                    End With
                    .Style.VerticalAlignment = AlignVertEnum.Center
                    With .EditorStyle
                        .BackColor = Color.LightGray
                        .ForeColor = Color.Navy
                    End With
                End With

                'Syntax column

                With .DisplayColumns(2)
                    .Width = 510
                    With .HeadingStyle
                        .BackColor = Color.LightYellow
                        .ForeColor = Color.Navy
                    End With
                    ' The connection string column is locked and cannot take focus, so only the
                    ' alias column can be edited and raise the edit events handled above.
                    .AllowFocus = False
                    .Style.WrapText = True
                    .Locked = True
                End With

            End With

            .AllowAddNew = False
            .AllowColMove = False
            .AllowColSelect = False
            .AllowSort = True
            .AllowRowSizing = RowSizingEnum.IndividualRows
            .RowHeight = 0
            .RowHeight = .RowHeight * 2

        End With
    End Sub

#End Region

End Class
