<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKaniPass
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
        Me.txtUserNumber = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPassWord = New System.Windows.Forms.TextBox
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lnkMemberHP = New System.Windows.Forms.LinkLabel
        Me.cmdRegist = New System.Windows.Forms.Button
        Me.cmdTrial = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "ユーザー番号"
        '
        'txtUserNumber
        '
        Me.txtUserNumber.Location = New System.Drawing.Point(110, 15)
        Me.txtUserNumber.Name = "txtUserNumber"
        Me.txtUserNumber.ReadOnly = True
        Me.txtUserNumber.Size = New System.Drawing.Size(250, 22)
        Me.txtUserNumber.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "パスワード"
        '
        'txtPassWord
        '
        Me.txtPassWord.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPassWord.Location = New System.Drawing.Point(110, 47)
        Me.txtPassWord.Name = "txtPassWord"
        Me.txtPassWord.Size = New System.Drawing.Size(250, 22)
        Me.txtPassWord.TabIndex = 0
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(12, 82)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.AutoSize = True
        '
        'lnkMemberHP
        '
        Me.lnkMemberHP.AutoSize = True
        Me.lnkMemberHP.Location = New System.Drawing.Point(12, 110)
        Me.lnkMemberHP.Name = "lnkMemberHP"
        Me.lnkMemberHP.Text = "ユーザー登録（パスワード取得）はこちら"
        '
        'cmdRegist
        '
        Me.cmdRegist.Location = New System.Drawing.Point(12, 140)
        Me.cmdRegist.Name = "cmdRegist"
        Me.cmdRegist.Size = New System.Drawing.Size(111, 35)
        Me.cmdRegist.TabIndex = 1
        Me.cmdRegist.Text = "登録(&R)"
        '
        'cmdTrial
        '
        Me.cmdTrial.Location = New System.Drawing.Point(130, 140)
        Me.cmdTrial.Name = "cmdTrial"
        Me.cmdTrial.Size = New System.Drawing.Size(111, 35)
        Me.cmdTrial.TabIndex = 2
        Me.cmdTrial.Text = "試用(&T)"
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(249, 140)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(111, 35)
        Me.cmdEnd.TabIndex = 3
        Me.cmdEnd.Text = "終了(&X)"
        '
        'frmKaniPass
        '
        Me.AcceptButton = Me.cmdRegist
        Me.ClientSize = New System.Drawing.Size(374, 188)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtUserNumber)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPassWord)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lnkMemberHP)
        Me.Controls.Add(Me.cmdRegist)
        Me.Controls.Add(Me.cmdTrial)
        Me.Controls.Add(Me.cmdEnd)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKaniPass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ユーザー登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lnkMemberHP As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdRegist As System.Windows.Forms.Button
    Friend WithEvents cmdTrial As System.Windows.Forms.Button
    Friend WithEvents cmdEnd As System.Windows.Forms.Button

End Class
