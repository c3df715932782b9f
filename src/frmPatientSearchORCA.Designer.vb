<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPatientSearchORCA
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.dgvPatient = New System.Windows.Forms.DataGridView
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        CType(Me.dgvPatient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "氏名・カナ"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(100, 15)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(220, 22)
        Me.txtName.TabIndex = 0
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(330, 10)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(97, 32)
        Me.cmdSearch.TabIndex = 1
        Me.cmdSearch.Text = "検索(&S)"
        '
        'dgvPatient
        '
        Me.dgvPatient.AllowUserToAddRows = False
        Me.dgvPatient.ColumnCount = 5
        Me.dgvPatient.Columns(0).HeaderText = "患者番号"
        Me.dgvPatient.Columns(1).HeaderText = "患者名"
        Me.dgvPatient.Columns(1).Width = 140
        Me.dgvPatient.Columns(2).HeaderText = "カナ氏名"
        Me.dgvPatient.Columns(2).Width = 140
        Me.dgvPatient.Columns(3).HeaderText = "性"
        Me.dgvPatient.Columns(3).Width = 30
        Me.dgvPatient.Columns(4).HeaderText = "生年月日"
        Me.dgvPatient.Location = New System.Drawing.Point(12, 50)
        Me.dgvPatient.MultiSelect = False
        Me.dgvPatient.Name = "dgvPatient"
        Me.dgvPatient.ReadOnly = True
        Me.dgvPatient.RowHeadersVisible = False
        Me.dgvPatient.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPatient.Size = New System.Drawing.Size(560, 260)
        Me.dgvPatient.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(342, 320)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(111, 35)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "選択(&O)"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(461, 320)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(111, 35)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "キャンセル(&C)"
        '
        'frmPatientSearchORCA
        '
        Me.AcceptButton = Me.cmdSearch
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(584, 366)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtName, Me.cmdSearch, Me.dgvPatient, Me.cmdOK, Me.cmdCancel})
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPatientSearchORCA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "患者検索"
        CType(Me.dgvPatient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents dgvPatient As System.Windows.Forms.DataGridView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

End Class
