Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ゴミ箱.Form1
        End Sub
    End Class
End Namespace
