''' <summary>
''' The registration dialog that PwdSet shows. The password's first four characters are X1 and the
''' rest Y1; only a user name and password that PwdCheck accepts are stored, where RegCheck(True)
''' reads them back.
''' </summary>
Public Class frmPwd

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim X1 As String = Mid(txtPassword.Text, 1, 4)
        Dim Y1 As String = Mid(txtPassword.Text, 5)

        ' RegCheck never checks an empty user name, so one is refused here too.
        If txtUserName.Text = "" OrElse Not PwdCheck(txtUserName.Text, X1, Y1) Then
            MsgBox("パスワードが違います。", MsgBoxStyle.OkOnly, "epmConsolePremium")
            Exit Sub
        End If

        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegUserName, txtUserName.Text)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegX1, X1)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegY1, Y1)
        RegResult = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RegResult = False
        Me.Close()
    End Sub

End Class
