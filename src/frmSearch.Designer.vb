<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboMainGroup = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSubGroup = New System.Windows.Forms.TextBox
        Me.chkSubGroup = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtAlias = New System.Windows.Forms.TextBox
        Me.chkAlias = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.chkNote = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.chkCode = New System.Windows.Forms.CheckBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Main group:"
        '
        'cboMainGroup
        '
        Me.cboMainGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMainGroup.Location = New System.Drawing.Point(90, 12)
        Me.cboMainGroup.Name = "cboMainGroup"
        Me.cboMainGroup.Size = New System.Drawing.Size(160, 21)
        Me.cboMainGroup.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Sub group:"
        '
        'txtSubGroup
        '
        Me.txtSubGroup.Location = New System.Drawing.Point(90, 39)
        Me.txtSubGroup.Name = "txtSubGroup"
        Me.txtSubGroup.Size = New System.Drawing.Size(160, 20)
        Me.txtSubGroup.TabIndex = 3
        '
        'chkSubGroup
        '
        Me.chkSubGroup.AutoSize = True
        Me.chkSubGroup.Checked = True
        Me.chkSubGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubGroup.Location = New System.Drawing.Point(256, 41)
        Me.chkSubGroup.Name = "chkSubGroup"
        Me.chkSubGroup.Size = New System.Drawing.Size(50, 17)
        Me.chkSubGroup.TabIndex = 4
        Me.chkSubGroup.Text = "Like"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Alias:"
        '
        'txtAlias
        '
        Me.txtAlias.Location = New System.Drawing.Point(90, 65)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Size = New System.Drawing.Size(160, 20)
        Me.txtAlias.TabIndex = 6
        '
        'chkAlias
        '
        Me.chkAlias.AutoSize = True
        Me.chkAlias.Checked = True
        Me.chkAlias.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlias.Location = New System.Drawing.Point(256, 67)
        Me.chkAlias.Name = "chkAlias"
        Me.chkAlias.Size = New System.Drawing.Size(50, 17)
        Me.chkAlias.TabIndex = 7
        Me.chkAlias.Text = "Like"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(320, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Note:"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(370, 39)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(160, 20)
        Me.txtNote.TabIndex = 9
        '
        'chkNote
        '
        Me.chkNote.AutoSize = True
        Me.chkNote.Checked = True
        Me.chkNote.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNote.Location = New System.Drawing.Point(536, 41)
        Me.chkNote.Name = "chkNote"
        Me.chkNote.Size = New System.Drawing.Size(50, 17)
        Me.chkNote.TabIndex = 10
        Me.chkNote.Text = "Like"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(320, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Code:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(370, 65)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(160, 20)
        Me.txtCode.TabIndex = 12
        '
        'chkCode
        '
        Me.chkCode.AutoSize = True
        Me.chkCode.Checked = True
        Me.chkCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCode.Location = New System.Drawing.Point(536, 67)
        Me.chkCode.Name = "chkCode"
        Me.chkCode.Size = New System.Drawing.Size(50, 17)
        Me.chkCode.TabIndex = 13
        Me.chkCode.Text = "Like"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Location = New System.Drawing.Point(12, 94)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(616, 265)
        Me.DataGridView1.TabIndex = 14
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(472, 365)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 15
        Me.btnSearch.Text = "&Search"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(553, 365)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = "&Close"
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboMainGroup)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSubGroup)
        Me.Controls.Add(Me.chkSubGroup)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtAlias)
        Me.Controls.Add(Me.chkAlias)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.chkNote)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.chkCode)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search Code"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMainGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSubGroup As System.Windows.Forms.TextBox
    Friend WithEvents chkSubGroup As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAlias As System.Windows.Forms.TextBox
    Friend WithEvents chkAlias As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents chkNote As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents chkCode As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
