<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCodeLibrary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cboMainGroup = New System.Windows.Forms.ComboBox
        Me.cboSubGroup = New System.Windows.Forms.ComboBox
        Me.lstAliases = New System.Windows.Forms.ListBox
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cboMainGroup
        '
        Me.cboMainGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMainGroup.Location = New System.Drawing.Point(12, 12)
        Me.cboMainGroup.Name = "cboMainGroup"
        Me.cboMainGroup.Size = New System.Drawing.Size(160, 21)
        Me.cboMainGroup.TabIndex = 0
        '
        'cboSubGroup
        '
        Me.cboSubGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubGroup.Location = New System.Drawing.Point(178, 12)
        Me.cboSubGroup.Name = "cboSubGroup"
        Me.cboSubGroup.Size = New System.Drawing.Size(160, 21)
        Me.cboSubGroup.TabIndex = 1
        '
        'lstAliases
        '
        Me.lstAliases.Location = New System.Drawing.Point(12, 39)
        Me.lstAliases.Name = "lstAliases"
        Me.lstAliases.Size = New System.Drawing.Size(160, 264)
        Me.lstAliases.TabIndex = 2
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(178, 39)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(400, 20)
        Me.txtNote.TabIndex = 3
        '
        'txtCode
        '
        Me.txtCode.Multiline = True
        Me.txtCode.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCode.WordWrap = False
        Me.txtCode.Location = New System.Drawing.Point(178, 65)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(400, 238)
        Me.txtCode.TabIndex = 4
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(341, 310)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 5
        Me.btnUpdate.Text = "&Update"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(422, 310)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "&Delete"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(503, 310)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        '
        'frmCodeLibrary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 345)
        Me.Controls.Add(Me.cboMainGroup)
        Me.Controls.Add(Me.cboSubGroup)
        Me.Controls.Add(Me.lstAliases)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCodeLibrary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Code Library"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboMainGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cboSubGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lstAliases As System.Windows.Forms.ListBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
