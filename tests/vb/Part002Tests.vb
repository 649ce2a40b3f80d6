Imports ユーザ情報マスタメンテナンス

Public Class Part002Tests
    Private ReadOnly db As String = NewDatabase()

    <Fact>
    Public Sub StartShowsTheUserListAfterAdministratorLogin()
        RunProgram(Of Form1)(Sub(f)
                                 Dim list = Ctl(Of ListView)(f, "ListView1")
                                 Assert.Equal("ZZZZZZZZZZ", list.Items(0).Text)
                                 Assert.Equal("管理者", list.Items(0).SubItems(1).Text)
                                 Assert.True(Ctl(Of Button)(f, "Button1").Enabled)
                             End Sub, Dialogs.Login("admin", "kanri"))
    End Sub
End Class
