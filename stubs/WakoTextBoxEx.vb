' スタブ: メーカー製コントロールライブラリ WakoTextBoxEx の代用品です（本物は入手できません）。
' フォーカス中は OnBackColor、フォーカスが外れたら OutBackColor を背景色にする TextBox です。
Namespace Global.WakoTextBoxEx

    Public Class WakoTextBoxEx
        Inherits System.Windows.Forms.TextBox

        Public Property OnBackColor As System.Drawing.Color = System.Drawing.Color.LemonChiffon
        Public Property OutBackColor As System.Drawing.Color = System.Drawing.Color.White

        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            Me.BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            Me.BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub

    End Class

End Namespace
