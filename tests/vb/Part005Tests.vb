Imports ユーザグループ登録

''' <summary>
''' Tests Form1, a screen for editing group memberships, against a database that the constructor
''' seeds with two users, one group and one membership. Each test drives the form by control name,
''' checking ComboBox1 (groups), ListView1 (members of the selected group), ListView2 (all users)
''' and which buttons are enabled. Some tests then check the recorded dialog texts or the stored
''' rows. Each test gets a new instance, so it starts with its own db and d.
''' </summary>
Public Class Part005Tests
    Private ReadOnly db As String = NewDatabase()
    Private ReadOnly d As New Dialogs()

    Public Sub New()
        ' Passwords are stored through Encrypt and bound to @p, so logins below must give the
        ' plain values pw1 and pw2.
        Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', '', 'yamada', @p, 0)", Encrypt("pw1"))
        Exec(db, "INSERT INTO m_user VALUES ('U002', '鈴木', '', 'suzuki', @p, 0)", Encrypt("pw2"))
        Exec(db, "INSERT INTO m_group VALUES ('A01', '営業')")
        ' Only U001 belongs to A01, so U002 is free to be added in later tests.
        Exec(db, "INSERT INTO tbl_group VALUES ('A01', 'U001')")
    End Sub

    Private Shared Function Texts(list As ListView) As String()
        ' Keeps the list's display order, so callers sort the result when order is not part of the
        ' check.
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    Private Shared Sub SelectGroup(f As Form1, name As String)
        Dim combo = Ctl(Of ComboBox)(f, "ComboBox1")
        ' If no entry matches, FindIndex gives -1 and the combo ends with no selection.
        combo.SelectedIndex = combo.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString() = name)
    End Sub

    <Fact>
    Public Sub StartShowsTheGroupsAndAllUsers()
        RunAsAdministrator(Of Form1)(Sub(f)
                Assert.Equal({"管理者", "営業"}, Ctl(Of ComboBox)(f, "ComboBox1").Items.Cast(Of Object).Select(Function(i) i.ToString()))
                ' ZZZZZZZZZZ is not inserted here, yet it appears alongside the seeded users, so
                ' it comes from the database's starting contents.
                Assert.Equal({"U001", "U002", "ZZZZZZZZZZ"}, Texts(Ctl(Of ListView)(f, "ListView2")).OrderBy(Function(s) s))
            End Sub)
    End Sub

    <Fact>
    Public Sub AUserOutsideZZZOrAWrongPasswordIsRefused()
        ' Makes suzuki a member of a group, so the refusal shows that membership in A01 is not
        ' enough to log in.
        Exec(db, "INSERT INTO tbl_group VALUES ('A01', 'U002')")
        RunProgram(Of Form1)(Sub(f) Assert.False(Ctl(Of Button)(f, "Button1").Enabled),
                             Dialogs.Login("suzuki", "pw2"), d.Ok, Dialogs.Login("admin", "x"), d.Ok, Dialogs.Press("Button2"))
        ' One message for each refused login, and the non-administrator message comes first.
        Assert.Equal(2, d.Texts.Count)
        Assert.Contains("管理者ユーザでは、ありません。", d.Texts(0))
    End Sub

    <Fact>
    Public Sub SelectingAGroupListsItsMembers()
        RunAsAdministrator(Of Form1)(Sub(f)
                SelectGroup(f, "営業")
                Assert.Equal({"U001"}, Texts(Ctl(Of ListView)(f, "ListView1")))
                SelectGroup(f, "管理者")
                Assert.Equal({"ZZZZZZZZZZ"}, Texts(Ctl(Of ListView)(f, "ListView1")))
            End Sub)
    End Sub

    <Fact>
    Public Sub AddingAUserTwiceListsItOnce()
        RunAsAdministrator(Of Form1)(Sub(f)
                SelectGroup(f, "営業")
                Dim all = Ctl(Of ListView)(f, "ListView2")
                Dim suzuki = all.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "U002")
                suzuki.Selected = True
                Assert.True(Ctl(Of Button)(f, "Button3").Enabled)
                Ctl(Of Button)(f, "Button3").PerformClick()
                ' The second click must not add a duplicate row.
                Ctl(Of Button)(f, "Button3").PerformClick()
                Assert.Equal({"U001", "U002"}, Texts(Ctl(Of ListView)(f, "ListView1")))
                ' SubItems(1) is the user's name column.
                Assert.Equal("鈴木", Ctl(Of ListView)(f, "ListView1").Items(1).SubItems(1).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub RemovingAMemberButNotTheAdministratorFromZZZ()
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim members = Ctl(Of ListView)(f, "ListView1")
                SelectGroup(f, "管理者")
                members.Items(0).Selected = True
                ' The only member of 管理者 cannot be removed, so Button2 stays disabled.
                Assert.False(Ctl(Of Button)(f, "Button2").Enabled)
                SelectGroup(f, "営業")
                members.Items(0).Selected = True
                Assert.True(Ctl(Of Button)(f, "Button2").Enabled)
                Ctl(Of Button)(f, "Button2").PerformClick()
                Assert.Empty(Texts(members))
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisteringRewritesTheGroupsMembersForTheNextStart()
        RunAsAdministrator(Of Form1)(Sub(f)
                SelectGroup(f, "営業")
                Ctl(Of ListView)(f, "ListView1").Items(0).Selected = True
                Ctl(Of Button)(f, "Button2").PerformClick()
                Ctl(Of ListView)(f, "ListView2").Items.Cast(Of ListViewItem).First(Function(i) i.Text = "U002").Selected = True
                Ctl(Of Button)(f, "Button3").PerformClick()
                Ctl(Of Button)(f, "Button1").PerformClick()
            End Sub, d.Ok)
        ' Button1 saves the changes, and d.Ok dismisses the single confirmation.
        Assert.Equal({"登録しました。"}, d.Texts)
        ' The U001 row is deleted, not just hidden, and the U002 row is inserted.
        Assert.Equal({"U002"}, Rows(db, "SELECT * FROM tbl_group WHERE group_no = 'A01'", "user_no"))
        RunAsAdministrator(Of Form1)(Sub(f)
                SelectGroup(f, "営業")
                Assert.Equal({"U002"}, Texts(Ctl(Of ListView)(f, "ListView1")))
            End Sub)
    End Sub
End Class
