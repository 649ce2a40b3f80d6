Imports ユーザ情報マスタメンテナンス

''' <summary>
''' Drives the user maintenance program's Form1 through Env and Dialogs. Each test seeds the fresh
''' database, starts the program with RunAsAdministrator or RunProgram, and acts on the form inside
''' the check callback. Afterwards it reads rows back with Rows. Modal dialogs are answered in order
''' by the queued steps, and RunProgram fails if any step is left unused. The field d only supplies
''' Answer and Ok steps, which record each message box text into d.Texts for the final comparisons.
''' </summary>
Public Class Part002Tests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own database file and an
    ''' empty Texts list.
    ''' </summary>
    Private ReadOnly db As String = NewDatabase()
    Private ReadOnly d As New Dialogs()

    Private Shared Sub Fill(f As Form1, no As String, name As String, login As String, password As String)
        Ctl(Of TextBox)(f, "TextBox3").Text = no
        Ctl(Of TextBox)(f, "TextBox4").Text = name
        Ctl(Of TextBox)(f, "TextBox6").Text = login
        Ctl(Of TextBox)(f, "TextBox7").Text = password
    End Sub

    <Fact>
    Public Sub StartShowsTheUserListAfterAdministratorLogin()
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim list = Ctl(Of ListView)(f, "ListView1")
                Assert.Equal("ZZZZZZZZZZ", list.Items(0).Text)
                Assert.Equal("管理者", list.Items(0).SubItems(1).Text)
                Assert.True(Ctl(Of Button)(f, "Button1").Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ThreeWrongPasswordsOrCancelLeaveTheButtonsOff()
        Dim off As Action(Of Form1) = Sub(f)
                                          Assert.False(Ctl(Of Button)(f, "Button1").Enabled)
                                          Assert.False(Ctl(Of Button)(f, "Button2").Enabled)
                                      End Sub
        ' Each failed login raises one message box, answered by d.Ok. After the third failure the
        ' form still opens, but with both buttons off.
        RunProgram(off, Dialogs.Login("admin", "x"), d.Ok, Dialogs.Login("admin", "y"), d.Ok, Dialogs.Login("admin", "z"), d.Ok)
        Assert.Equal(3, d.Texts.Count)
        Assert.Contains("ユーザ名・パスワードが違います。", d.Texts(0))
        ' Pressing the login form's Button2 must lead to the same state. No message box is queued,
        ' so Texts stays at three.
        RunProgram(off, Dialogs.Press("Button2"))
    End Sub

    <Fact>
    Public Sub SelectingAUserFillsItsFieldsAndNewClearsThem()
        Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', 'メモ', 'yamada', @p, 1)", Encrypt("pw1"))
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim list = Ctl(Of ListView)(f, "ListView1")
                ' U001 is expected as row 0, ahead of the administrator. Its stored password must
                ' come back decrypted as pw1, and its flag value 1 must check CheckBox1.
                list.Items(0).Selected = True
                Assert.Equal("yamada", Ctl(Of TextBox)(f, "TextBox6").Text)
                Assert.Equal("pw1", Ctl(Of TextBox)(f, "TextBox7").Text)
                Assert.Equal("メモ", Ctl(Of TextBox)(f, "TextBox5").Text)
                Assert.True(Ctl(Of CheckBox)(f, "CheckBox1").Checked)
                Assert.True(Ctl(Of Button)(f, "Button2").Enabled)
                list.Items(0).Selected = False
                list.Items(1).Selected = True
                Assert.Equal("ZZZZZZZZZZ", Ctl(Of TextBox)(f, "TextBox3").Text)
                ' On the administrator's row Button2 must stay off, so that row offers no delete.
                Assert.False(Ctl(Of Button)(f, "Button2").Enabled)
                Ctl(Of Button)(f, "Button6").PerformClick()
                Assert.Equal("", Ctl(Of TextBox)(f, "TextBox3").Text)
                Assert.Equal("", Ctl(Of TextBox)(f, "TextBox7").Text)
                ' Button6 must clear the fields and leave the number box open for a new entry.
                Assert.True(Ctl(Of TextBox)(f, "TextBox3").Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisteringANewUserChecksItsFieldsAndStoresTheEncryptedPassword()
        Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', '', 'yamada', @p, 0)", Encrypt("pw1"))
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim register = Ctl(Of Button)(f, "Button1")
                ' Each row breaks one rule: empty number, the administrator's number, empty name,
                ' empty login name, empty password, and the login name yamada already held by
                ' U001. Each raises one message box, in the order the Texts assertion lists.
                For Each bad In {({"", "n", "l", "p"}), ({"ZZZZZZZZZZ", "n", "l", "p"}), ({"U002", "", "l", "p"}),
                                 ({"U002", "n", "", "p"}), ({"U002", "n", "l", ""}), ({"U002", "n", "yamada", "p"})}
                    Fill(f, bad(0), bad(1), bad(2), bad(3))
                    register.PerformClick()
                Next
                Fill(f, "U002", "鈴木", "suzuki", "pw2")
                register.PerformClick()
                ' Only the valid entry is added, giving the administrator, U001 and U002. Seven
                ' d.Ok steps answer the six refusals and the success message.
                Assert.Equal(3, Ctl(Of ListView)(f, "ListView1").Items.Count)
            End Sub, d.Ok, d.Ok, d.Ok, d.Ok, d.Ok, d.Ok, d.Ok)
        Assert.Equal({"名前NOを入力してください。", "管理者用の名前NOです。他の名前NOを入力してください。", "名前を入力してください。",
                      "ユーザ名を入力してください。", "パスワードを入力してください。", "ユーザ名が既に存在しています。異なる値を入力してください。",
                      "ユーザ情報が登録されました。"}, d.Texts)
        ' The expected password is built through Encrypt again, so this relies on equal plain text
        ' giving equal stored text. u_check is 0 because CheckBox1 was left unchecked.
        Assert.Equal({"鈴木|suzuki|" & Encrypt("pw2") & "|0"},
                     Rows(db, "SELECT * FROM m_user WHERE user_no = 'U002'", "user_name", "login_name", "login_password", "u_check"))
        ' The new user logs in to ファイル管理 as a user who is not an administrator.
        RunProgram(Of ファイル管理.Form1)(Sub(f) Assert.Equal("0", f.RetKanri), Dialogs.Login("suzuki", "pw2"))
    End Sub

    <Fact>
    Public Sub UpdatingAUserAfterYesRewritesItsRow()
        Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', '', 'yamada', @p, 0)", Encrypt("pw1"))
        RunAsAdministrator(Of Form1)(Sub(f)
                Ctl(Of ListView)(f, "ListView1").Items(0).Selected = True
                Ctl(Of TextBox)(f, "TextBox4").Text = "山田太郎"
                Ctl(Of TextBox)(f, "TextBox7").Text = "pw9"
                Ctl(Of CheckBox)(f, "CheckBox1").Checked = True
                ' This press is answered Yes, then Ok. The second press is answered No, so the
                ' name "No" is never written and the row keeps this update.
                Ctl(Of Button)(f, "Button1").PerformClick()
                Ctl(Of ListView)(f, "ListView1").Items(0).Selected = True
                Ctl(Of TextBox)(f, "TextBox4").Text = "No"
                Ctl(Of Button)(f, "Button1").PerformClick()
            End Sub, d.Answer(DialogResult.Yes), d.Ok, d.Answer(DialogResult.No))
        Assert.Equal({"山田太郎|" & Encrypt("pw9") & "|1"},
                     Rows(db, "SELECT * FROM m_user WHERE user_no = 'U001'", "user_name", "login_password", "u_check"))
    End Sub

    <Fact>
    Public Sub DeletingAUserAfterYesRemovesItsGroupMemberships()
        Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', '', 'yamada', @p, 0)", Encrypt("pw1"))
        Exec(db, "INSERT INTO tbl_group VALUES ('A01', 'U001')")
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim list = Ctl(Of ListView)(f, "ListView1")
                list.Items(0).Selected = True
                ' The first delete is answered No and keeps both rows; the second, answered Yes,
                ' leaves only the administrator.
                Ctl(Of Button)(f, "Button2").PerformClick()
                Assert.Equal(2, list.Items.Count)
                Ctl(Of Button)(f, "Button2").PerformClick()
                Assert.Equal(1, list.Items.Count)
            End Sub, d.Answer(DialogResult.No), d.Answer(DialogResult.Yes))
        Assert.Empty(Rows(db, "SELECT * FROM m_user WHERE user_no = 'U001'", "user_no"))
        Assert.Empty(Rows(db, "SELECT * FROM tbl_group WHERE user_no = 'U001'", "user_no"))
    End Sub
End Class
