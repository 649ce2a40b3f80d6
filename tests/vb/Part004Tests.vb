Imports System.IO
Imports ファイル管理

''' <summary>
''' Tests the ファイル管理 program's Form1: folder tree, group list, file list, upload, download, update,
''' delete and search. The constructor adds user U001 in group A01 and a second group B01, and
''' Folders adds a fixed tree when a test needs one. Tests drive the form inside RunAsAdministrator
''' or RunProgram callbacks, answering dialogs with queued steps. They then check m_folder_info and
''' m_file_info with Rows and uploaded bodies with Body. Rows stored by AddFile have no body on the
''' server, unlike files uploaded through the form.
''' </summary>
Public Class Part004Tests
    Private ReadOnly db As String = NewDatabase()
    Private ReadOnly d As New Dialogs()

    Public Sub New()
        Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', '', 'yamada', @p, 0)", Encrypt("pw1"))
        Exec(db, "INSERT INTO m_group VALUES ('A01', '営業')")
        Exec(db, "INSERT INTO m_group VALUES ('B01', '経理')")
        Exec(db, "INSERT INTO tbl_group VALUES ('A01', 'U001')")
    End Sub

    Private Sub Folders()
        ' Columns are folder number, parent, name, group and delete flag. ROOT is folder 0 with
        ' parent -1, folders 1 to 4 hang under it, group 000 marks shared folders, and folder 4 is
        ' flagged deleted.
        For Each row In {"0,-1,'ROOT','000',0", "1,0,'共有','000',0", "2,0,'営業部','A01',0", "3,0,'経理部','B01',0", "4,0,'削除済み','000',1"}
            Exec(db, "INSERT INTO m_folder_info VALUES (" & row & ")")
        Next
    End Sub

    Private Sub AddFile(no As Integer, ver As Integer, folder As Integer, view As String, org As String, sakusei As String)
        ' The save name, such as save-1-0, is never uploaded, so selecting such a row reaches the
        ' server's error. Every row gets size 1234567 and an unset delete flag.
        Exec(db, "INSERT INTO m_file_info VALUES (@p, @p1, @p2, @p3, @p4, @p5, 0, @p6, 1234567)", no, ver, folder, view, "save-" & no & "-" & ver, org, sakusei)
    End Sub

    Private Shared Function Node(f As Form1, key As String) As TreeNode
        Dim tree = Ctl(Of TreeView)(f, "TreeView1")
        ' Selecting the node runs the form's selection handling, which the tests rely on to load
        ' children and file lists. Find searches only nodes already in the tree, so callers select
        ' 0 before a child; a missing key makes the index throw.
        tree.SelectedNode = tree.Nodes.Find(key, True)(0)
        Return tree.SelectedNode
    End Function

    Private Shared Function Names(nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    Private Shared Function Items(f As Form1) As String()
        Return Ctl(Of ListView)(f, "ListView1").Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "." & i.SubItems(1).Text).ToArray()
    End Function

    Private Shared Sub Press(f As Form1, button As String)
        Ctl(Of Button)(f, button).PerformClick()
    End Sub

    Private Shared Function Body(db As String, no As Integer, ver As Integer) As Byte()
        ' Takes the save name stored for that version and downloads it with the same anonymous
        ' login NewDatabase writes to the registry.
        Dim save = Rows(db, "SELECT * FROM m_file_info WHERE file_no = " & no & " AND file_ver = " & ver, "file_save")(0)
        Dim client As New Net.WebClient With {.Credentials = New Net.NetworkCredential("anonymous", "ftp")}
        Return client.DownloadData(FtpUrl & save)
    End Function

    <Fact>
    Public Sub StartAsAdministratorCreatesTheRootAndListsEveryGroup()
        RunAsAdministrator(Of Form1)(Sub(f)
                Assert.Equal("ファイル管理（管理者）", f.Text)
                Assert.Equal({"ROOT"}, Names(Ctl(Of TreeView)(f, "TreeView1").Nodes))
                ' An all-users entry followed by every group, including the administrators' ZZZ.
                Assert.Equal({"全ユーザ", "管理者", "営業", "経理"}, Ctl(Of ComboBox)(f, "ComboBox1").Items.Cast(Of Object).Select(Function(i) i.ToString()))
                Assert.True(Ctl(Of Button)(f, "Button9").Enabled)
            End Sub)
        ' With no folders, starting as administrator must store the ROOT row itself.
        Assert.Equal({"0|-1|ROOT|000|0"}, Rows(db, "SELECT * FROM m_folder_info", "folder_no", "p_folder_no", "folder_name", "group_no", "del_flag"))
    End Sub

    <Fact>
    Public Sub AUserOutsideZZZSeesOwnGroupsAndNoDeleteButtons()
        RunProgram(Of Form1)(Sub(f)
                ' After one wrong password and its message, the second login opens the form as a
                ' non-administrator. The delete buttons are hidden, and the combo offers only
                ' U001's own group.
                Assert.Equal("0", f.RetKanri)
                Assert.Equal("U001", f.StrNo)
                Assert.Equal("ファイル管理", f.Text)
                Assert.False(Ctl(Of Button)(f, "Button3").Visible)
                Assert.False(Ctl(Of Button)(f, "Button6").Visible)
                Assert.Equal({"全ユーザ", "営業"}, Ctl(Of ComboBox)(f, "ComboBox1").Items.Cast(Of Object).Select(Function(i) i.ToString()))
            End Sub, Dialogs.Login("yamada", "x"), d.Ok, Dialogs.Login("yamada", "pw1"))
        Assert.Equal({"ユーザ名・パスワードが違います。"}, d.Texts)
    End Sub

    <Fact>
    Public Sub SelectingAFolderShowsItsChildrenItsInfoAndItsFilesWithOlderVersionsInRed()
        Folders()
        AddFile(0, 0, 2, "見積", "a.txt", "2026/12/01 10:00:00")
        AddFile(0, 1, 2, "見積", "a.txt", "2026/12/02 10:00:00")
        AddFile(1, 0, 2, "請求", "b.txt", "2026/12/03 10:00:00")
        RunAsAdministrator(Of Form1)(Sub(f)
                Assert.Equal({"共有", "営業部", "経理部", "削除済み"}, Names(Node(f, "0").Nodes))
                Node(f, "2")
                Assert.Equal("営業部", Ctl(Of TextBox)(f, "TextBox3").Text)
                Assert.Equal("営業", Ctl(Of ComboBox)(f, "ComboBox1").Text)
                Assert.False(Ctl(Of CheckBox)(f, "CheckBox2").Checked)
                ' Within a file the newer version comes first. The older version 0.0 is the one
                ' expected in red.
                Assert.Equal({"0.1", "0.0", "1.0"}, Items(f))
                Dim list = Ctl(Of ListView)(f, "ListView1")
                Assert.Equal({Color.Black, Color.Red, Color.Black}, list.Items.Cast(Of ListViewItem).Select(Function(i) If(i.ForeColor = Color.Red, Color.Red, Color.Black)))
                Assert.Equal("1,234,567", list.Items(0).SubItems(6).Text)
                ' A row whose body is not on the server is still shown, with the server's error.
                list.Items(2).Selected = True
                ' Row 2 is file 1, whose body is absent. Its fields must still fill, and the
                ' single d.Ok answers the error message.
                Assert.Equal("請求", Ctl(Of TextBox)(f, "TextBox1").Text)
            End Sub, d.Ok)
        Assert.StartsWith("次のエラーが発生したため", d.Texts.Single())
        ' yamada sees only the shared folder and the A01 folder: B01's and the flagged folder are
        ' left out.
        RunProgram(Of Form1)(Sub(f) Assert.Equal({"共有", "営業部"}, Names(Node(f, "0").Nodes)), Dialogs.Login("yamada", "pw1"))
    End Sub

    <Fact>
    Public Sub AddingChangingAndDeletingAFolder()
        Folders()
        AddFile(0, 0, 3, "予算", "c.txt", "2026/12/01 10:00:00")
        RunAsAdministrator(Of Form1)(Sub(f)
                Node(f, "0")
                Press(f, "Button8")
                ' The new folder takes number 5, the next after 4, under the selected ROOT.
                Assert.Equal("新しいファルダ", Node(f, "5").Text)
                Ctl(Of TextBox)(f, "TextBox3").Text = "総務部"
                ' Index 3 is 経理, group B01, going by the combo order checked at start. CheckBox2
                ' stores delete flag 1.
                Ctl(Of ComboBox)(f, "ComboBox1").SelectedIndex = 3
                Ctl(Of CheckBox)(f, "CheckBox2").Checked = True
                Press(f, "Button7")
                Assert.Equal(2, Node(f, "5").ImageIndex)
                Node(f, "3")
                ' Answered Yes, deleting folder 3 removes its row and moves its one file to folder
                ' -2.
                Press(f, "Button6")
                Assert.Empty(Ctl(Of TreeView)(f, "TreeView1").Nodes.Find("3", True))
            End Sub, d.Answer(DialogResult.Yes))
        Assert.Equal({"5|0|総務部|B01|1"}, Rows(db, "SELECT * FROM m_folder_info WHERE folder_no = 5", "folder_no", "p_folder_no", "folder_name", "group_no", "del_flag"))
        Assert.Empty(Rows(db, "SELECT * FROM m_folder_info WHERE folder_no = 3", "folder_no"))
        Assert.Equal({"-2"}, Rows(db, "SELECT * FROM m_file_info", "folder_no"))
    End Sub

    <Fact>
    Public Sub AddingAFileUploadsItAsANewFileOrTheNextVersion()
        Folders()
        AddFile(0, 0, 1, "既存", "old.txt", "2026/12/01 10:00:00")
        Dim local = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        Dim bytes = Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 251)).ToArray()
        File.WriteAllBytes(local, bytes)
        RunAsAdministrator(Of Form1)(Sub(f)
                Node(f, "0")
                ' Node 0 must be selected first so that folder 2 is in the tree.
                Node(f, "2")
                Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 0
                Press(f, "Button5")
                Assert.Equal("新しいファイル", Ctl(Of TextBox)(f, "TextBox1").Text)
                Assert.Equal(Path.GetFileName(local), Ctl(Of TextBox)(f, "TextBox2").Text)
                Ctl(Of TextBox)(f, "TextBox1").Text = ""
                ' An empty shown name is refused with a message. The next press adds file 1, the
                ' next number after existing file 0.
                Press(f, "Button1")
                Ctl(Of TextBox)(f, "TextBox1").Text = "仕様書"
                Press(f, "Button1")
                Assert.Equal({"1.0"}, Items(f))
                Press(f, "Button5")
                Press(f, "Button1")
                ' The second choice of the same file with the default name is expected to become
                ' version 1 of file 1, shown first.
                Assert.Equal({"1.1", "1.0"}, Items(f))
            End Sub, Dialogs.Choose("OpenFileDialog1", local), d.Ok, d.Ok, Dialogs.Choose("OpenFileDialog1", local), d.Ok)
        Assert.Equal({"ファイル名（表示）を入力してください。", "追加しました。", "追加しました。"}, d.Texts)
        Dim stored = Rows(db, "SELECT * FROM m_file_info WHERE file_no = 1 ORDER BY file_ver", "file_ver", "folder_no", "file_view", "file_org", "del_flag", "size", "sakusei")
        ' The last column, sakusei, is cut off before comparing and checked below for today's
        ' date. size is the 3000 bytes of the local file.
        Assert.Equal({"0|2|仕様書|" & Path.GetFileName(local) & "|0|3000", "1|2|新しいファイル|" & Path.GetFileName(local) & "|0|3000"}, stored.Select(Function(r) r.Substring(0, r.LastIndexOf("|"c))))
        Assert.StartsWith(Date.Now.ToString("yyyy/MM/dd"), stored(0).Split("|"c)(6))
        Assert.Equal(bytes, Body(db, 1, 0))
        Assert.Equal(bytes, Body(db, 1, 1))
        ' An upload the server refuses is reported and leaves no row behind.
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(FtpKey)
            ' Points uploads at a directory that does not exist on the server, so the next upload
            ' is refused.
            k.SetValue("FTP_URL", FtpUrl & "missing/")
        End Using
        RunAsAdministrator(Of Form1)(Sub(f)
                Node(f, "0")
                Upload(f, "2", "拒否")
                Assert.Equal({"1.1", "1.0"}, Items(f))
            End Sub, Dialogs.Choose("OpenFileDialog1", local), d.Ok)
        ' Texts(3) follows the three texts of the first run, because d is shared by both runs.
        Assert.StartsWith("次のエラーが発生したため登録できません。", d.Texts(3))
        ' The refused upload must leave no third version.
        Assert.Equal(2, Rows(db, "SELECT * FROM m_file_info WHERE file_no = 1", "file_ver").Count)
    End Sub
    ''' <summary>Adds one file through the program: choose it, name it, add it.</summary>
    Private Shared Sub Upload(f As Form1, folder As String, view As String)
        ' The folder must already be in the tree, so callers select node 0 first.
        Node(f, folder)
        Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 0
        Press(f, "Button5")
        Ctl(Of TextBox)(f, "TextBox1").Text = view
        Press(f, "Button1")
    End Sub

    <Fact>
    Public Sub SelectingUpdatingDownloadingAndDeletingAFile()
        Folders()
        Dim local = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".bin")
        Dim bytes = Enumerable.Range(0, 2500).Select(Function(i) CByte(i * 7 Mod 256)).ToArray()
        File.WriteAllBytes(local, bytes)
        Dim saved = local & ".saved"
        RunAsAdministrator(Of Form1)(Sub(f)
                Node(f, "0")
                Upload(f, "1", "図面")
                Dim list = Ctl(Of ListView)(f, "ListView1")
                list.Items(0).Selected = True
                Assert.Equal("図面", Ctl(Of TextBox)(f, "TextBox1").Text)
                Assert.Equal(Path.GetFileName(local), Ctl(Of TextBox)(f, "TextBox2").Text)
                ' f.len is expected to hold the selected file's size, 2500 bytes.
                Assert.Equal(2500, f.len)
                ' Adding needs a file chosen with Button5, not a selected row.
                Assert.False(Ctl(Of Button)(f, "Button1").Enabled)
                ' Answered by Choose with SaveFileDialog1 and then one Ok. The saved bytes are
                ' compared after the run.
                Press(f, "Button4")
                ' Without a selected row (unselected, or a new search) the row's buttons are off.
                list.Items(0).Selected = False
                Assert.False(Ctl(Of Button)(f, "Button4").Enabled)
                list.Items(0).Selected = True
                Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 2
                Press(f, "Button9")
                ' A new search with empty fields must drop the selection, turning Button2 off.
                Assert.False(Ctl(Of Button)(f, "Button2").Enabled)
                list.Items(0).Selected = True
                Ctl(Of TextBox)(f, "TextBox1").Text = "図面（改）"
                Ctl(Of CheckBox)(f, "CheckBox1").Checked = True
                ' No dialog is queued for the update. The row must show the new name and 削除 in
                ' column 4.
                Press(f, "Button2")
                Assert.Equal("図面（改）", list.Items(0).SubItems(2).Text)
                Assert.Equal("削除", list.Items(0).SubItems(4).Text)
                list.Items(0).Selected = True
                ' Answered Yes, the flagged file leaves the list; its row stays, moved to folder
                ' -2 with the new name and flag 1.
                Press(f, "Button3")
                Assert.Empty(list.Items)
            End Sub, Dialogs.Choose("OpenFileDialog1", local), d.Ok, Dialogs.Choose("SaveFileDialog1", saved), d.Ok, d.Answer(DialogResult.Yes))
        Assert.Equal(bytes, File.ReadAllBytes(saved))
        Assert.Equal({"0|-2|図面（改）|1"}, Rows(db, "SELECT * FROM m_file_info", "file_no", "folder_no", "file_view", "del_flag"))
    End Sub

    <Fact>
    Public Sub SearchByShownNameRealNameAndDateAloneAndTogether()
        Folders()
        AddFile(0, 0, 1, "議事録", "minutes.doc", "2026/12/01 10:00:00")
        AddFile(1, 0, 2, "営業議事録", "sales.doc", "2026/12/02 10:00:00")
        AddFile(2, 0, 3, "経理議事録", "account.xls", "2026/11/02 10:00:00")
        AddFile(3, 0, -2, "削除議事録", "minutes.doc", "2026/12/01 10:00:00")
        AddFile(4, 0, 1, "旧議事録", "old.doc", "2026/12/03 10:00:00")
        AddFile(5, 0, 2, "旧営業議事録", "old.doc", "2026/12/03 10:00:00")
        ' Files 4 and 5 are flagged deleted but stay in folders 1 and 2. File 3 sits in folder -2.
        Exec(db, "UPDATE m_file_info SET del_flag = 1 WHERE file_no IN (4, 5)")
        Dim search = Sub(f As Form1, view As String, org As String, day As String)
                         Ctl(Of TextBox)(f, "TextBox5").Text = view
                         Ctl(Of TextBox)(f, "TextBox4").Text = org
                         ' The date is typed as digits into the masked box. The combined search
                         ' also accepts a slashed form.
                         Ctl(Of MaskedTextBox)(f, "MaskedTextBox1").Text = day
                         Ctl(Of TabControl)(f, "TabControl1").SelectedIndex = 2
                         Press(f, "Button9")
                     End Sub
        RunAsAdministrator(Of Form1)(Sub(f)
                search(f, "議事録", "", "")
                ' The shown name matches every row but file 3, which is in folder -2. Flagged
                ' files 4 and 5 are found by the administrator.
                Assert.Equal({"0.0", "1.0", "2.0", "4.0", "5.0"}, Items(f))
                Assert.Equal("検索結果( 5 件)", Ctl(Of Label)(f, "Label10").Text)
                search(f, "", ".doc", "")
                ' Only the real name's .doc part matters here: file 2 (.xls) and file 3 drop out.
                Assert.Equal({"0.0", "1.0", "4.0", "5.0"}, Items(f))
                search(f, "", "", "20261202")
                Assert.Equal({"1.0"}, Items(f))
                search(f, "議事録", "doc", "2026/12/01")
                ' Together the three filters leave only file 0, since file 3 is in folder -2.
                Assert.Equal({"0.0"}, Items(f))
                search(f, "なし", "", "")
                Assert.Equal("検索結果( 0 件)", Ctl(Of Label)(f, "Label10").Text)
            End Sub)
        ' A user outside ZZZ does not find files flagged deleted, as in the folder view.
        RunProgram(Of Form1)(Sub(f)
                                 search(f, "議事録", "", "")
                                 ' Files 4 and 5 are flagged and file 2 is in B01's folder,
                                 ' leaving files 0 and 1.
                                 Assert.Equal({"0.0", "1.0"}, Items(f))
                             End Sub, Dialogs.Login("yamada", "pw1"))
    End Sub
End Class
