''' <summary>
''' ORCA接続設定画面
''' </summary>
Public Class frmORCASetting2_2

    Private Sub frmORCASetting2_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the current settings. The ini values are loaded into these globals by
        ' Get_Sys_ORCA2 elsewhere.
        Me.txtIPAddress.Text = strORCAIPAddress
        Me.txtPort.Text = strORCAPort
        Me.txtDBName.Text = strORCADBName
        Me.txtUser.Text = strORCAUser
        Me.txtPassWord.Text = strORCAPassWord
        ' NumericUpDown throws if the stored digit count is outside the control's minimum and
        ' maximum.
        Me.nudKanjyaKeta.Value = intORCAKanjyaKeta
    End Sub

    ''' <summary>
    ''' OKボタン 設定を保存する
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        strORCAIPAddress = Me.txtIPAddress.Text.Trim
        strORCAPort = Me.txtPort.Text.Trim
        strORCADBName = Me.txtDBName.Text.Trim
        strORCAUser = Me.txtUser.Text.Trim
        ' The password is kept untrimmed, unlike the other fields, so leading and trailing spaces
        ' are saved.
        strORCAPassWord = Me.txtPassWord.Text
        intORCAKanjyaKeta = CInt(Me.nudKanjyaKeta.Value)

        ' The globals must be updated first, because Put_Sys_ORCA2 writes the globals to the ini
        ' file.
        Put_Sys_ORCA2()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
