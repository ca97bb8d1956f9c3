Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.剑儿网页禁止右键破解器.Form1
        End Sub

    End Class

End Namespace
