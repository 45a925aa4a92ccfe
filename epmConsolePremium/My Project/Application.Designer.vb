Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.epmConsolePremium.frmConsolePremium
        End Sub

    End Class

End Namespace
