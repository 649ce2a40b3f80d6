Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ユーザグループ登録.Form1
            ' Mono leaves the main form disabled when the login dialog shown in its Load ends with Hide.
            AddHandler Me.MainForm.Load, Sub() Me.MainForm.Enabled = True
        End Sub
    End Class
End Namespace
