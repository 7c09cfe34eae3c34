Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.电脑资产管理_服务器端.Form1
        End Sub
    End Class
End Namespace
