''' <summary>
''' オプション画面
''' </summary>
Public Class frmOption

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The option is stored as "1" or "0". Any value other than "1" shows as unchecked.
        Me.chkPTID_Zero.Checked = (strPTID_Zero = "1")
    End Sub

    ''' <summary>
    ''' OKボタン 設定を保存する
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        strPTID_Zero = If(Me.chkPTID_Zero.Checked, "1", "0")
        ' Put_Sys persists the option. OptionPtidZeroIsKeptAtNextStartAndDeleteSetsPtidZero shows
        ' it is read back at the next start.
        Put_Sys()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
