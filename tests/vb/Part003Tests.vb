Imports System.IO
Imports ゴミ箱

''' <summary>
''' Tests the ゴミ箱 program's Form1 against a fresh database and the FTP server at FtpUrl. The
''' constructor stores three file rows and uploads a body for each. The tests then drive the list
''' and buttons and check the results with Rows and OnServer. Questions and message boxes are
''' answered in order by queued Dialogs steps, and d.Texts gathers the message texts.
''' </summary>
Public Class Part003Tests
    Private ReadOnly db As String = NewDatabase()
    Private ReadOnly d As New Dialogs()
    Private ReadOnly ftp As New Net.WebClient With {.Credentials = New Net.NetworkCredential("anonymous", "ftp")}
    ''' <summary>
    ''' Prefix for body names on the server, unique per instance, so tests sharing the server never
    ''' touch each other's bodies.
    ''' </summary>
    Private ReadOnly id As String = Guid.NewGuid().ToString("N")

    Public Sub New()
        Exec(db, "INSERT INTO m_user VALUES ('U001', '山田', '', 'yamada', @p, 0)", Encrypt("pw1"))
        ' Two versions of file 5 sit in folder -2 unflagged, and file 6 is flagged deleted in
        ' folder 1. The default list shows file 5; CheckBox1 switches to file 6.
        AddFile(5, 0, -2, 0, "報告書", "report.doc", 1234567)
        AddFile(5, 1, -2, 0, "報告書", "report.doc", 2000)
        AddFile(6, 0, 1, 1, "旧版", "old.doc", 10)
    End Sub

    ''' <summary>A file row with its body on the FTP server.</summary>
    Private Sub AddFile(no As Integer, ver As Integer, folder As Integer, del As Integer, view As String, org As String, size As Integer)
        ' For example, no 5 and ver 1 give id-5-1, the name OnServer probes. The body is the shown
        ' name plus the version, so file 5 version 0 holds 報告書0.
        Dim save = id & "-" & no & "-" & ver
        ' Values fill @p to @p7 in column order: number, version, folder, shown name, save name,
        ' original name, delete flag, and size after the fixed time.
        Exec(db, "INSERT INTO m_file_info VALUES (@p, @p1, @p2, @p3, @p4, @p5, @p6, '2026/12/15 09:00:00', @p7)", no, ver, folder, view, save, org, del, size)
        ftp.UploadData(FtpUrl & save, Text.Encoding.UTF8.GetBytes(view & ver))
    End Sub

    Private Shared Function Items(f As Form1) As String()
        ' Each row as number.version, for example 5.1.
        Return Ctl(Of ListView)(f, "ListView1").Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "." & i.SubItems(1).Text).ToArray()
    End Function

    Private Function OnServer(no As Integer, ver As Integer) As Boolean
        Try
            ftp.DownloadData(FtpUrl & id & "-" & no & "-" & ver)
            Return True
        Catch ex As Net.WebException
            Return False
        End Try
    End Function

    <Fact>
    Public Sub StartListsTheTrashNewestVersionFirst()
        RunAsAdministrator(Of Form1)(Sub(f)
                Assert.Equal({"5.1", "5.0"}, Items(f))
                Dim list = Ctl(Of ListView)(f, "ListView1")
                ' Row 1 is version 0, whose size 1234567 must show with group separators.
                Assert.Equal("1,234,567", list.Items(1).SubItems(6).Text)
                Assert.Equal("報告書", list.Items(0).SubItems(2).Text)
                Assert.False(Ctl(Of Button)(f, "Button3").Enabled)
                Assert.False(Ctl(Of Button)(f, "Button4").Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub AUserOutsideZZZWrongPasswordsOrCancelLeaveTheButtonsOff()
        Dim off As Action(Of Form1) = Sub(f)
                                          Assert.Empty(Items(f))
                                          Assert.False(Ctl(Of Button)(f, "Button4").Enabled)
                                          Assert.False(Ctl(Of CheckBox)(f, "CheckBox1").Enabled)
                                      End Sub
        ' yamada logs in correctly but is outside group ZZZ, and is refused like the two wrong
        ' passwords: three message boxes in all.
        RunProgram(off, Dialogs.Login("yamada", "pw1"), d.Ok, Dialogs.Login("admin", "x"), d.Ok, Dialogs.Login("admin", "y"), d.Ok)
        Assert.Equal(3, d.Texts.Count)
        RunProgram(off, Dialogs.Press("Button2"))
    End Sub

    <Fact>
    Public Sub TheCheckBoxSwitchesToFilesFlaggedDeletedAndBack()
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim check = Ctl(Of CheckBox)(f, "CheckBox1")
                check.Checked = True
                Assert.Equal({"6.0"}, Items(f))
                Assert.Equal("削除", Ctl(Of ListView)(f, "ListView1").Items(0).SubItems(4).Text)
                check.Checked = False
                Assert.Equal({"5.1", "5.0"}, Items(f))
            End Sub)
    End Sub

    <Fact>
    Public Sub DownloadWritesTheBodyFromTheServer()
        Dim saved = Path.Combine(Path.GetTempPath(), id & ".doc")
        RunAsAdministrator(Of Form1)(Sub(f)
                ' Row 1 is file 5 version 0. Button4 opens SaveFileDialog1, Choose types the path,
                ' and one message box follows.
                Ctl(Of ListView)(f, "ListView1").Items(1).Selected = True
                Assert.True(Ctl(Of Button)(f, "Button3").Enabled)
                Ctl(Of Button)(f, "Button4").PerformClick()
            End Sub, Dialogs.Choose("SaveFileDialog1", saved), d.Ok)
        Assert.Equal("報告書0", File.ReadAllText(saved))
    End Sub

    <Fact>
    Public Sub DeleteAfterYesRemovesTheSelectedRowsAndBodiesAndNoDeletesNothing()
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim list = Ctl(Of ListView)(f, "ListView1")
                list.Items(0).Selected = True
                list.Items(1).Selected = True
                Ctl(Of Button)(f, "Button3").PerformClick()
                Assert.Equal(2, list.Items.Count)
                ' The first delete is answered No, the second Yes. Only file 6's row and body must
                ' remain.
                Ctl(Of Button)(f, "Button3").PerformClick()
                Assert.Empty(list.Items)
                Assert.False(Ctl(Of Button)(f, "Button3").Enabled)
            End Sub, d.Answer(DialogResult.No), d.Answer(DialogResult.Yes))
        Assert.Equal({"6"}, Rows(db, "SELECT * FROM m_file_info", "file_no"))
        Assert.False(OnServer(5, 0))
        Assert.False(OnServer(5, 1))
        Assert.True(OnServer(6, 0))
    End Sub

    <Fact>
    Public Sub DeleteKeepsTheBodyOfARowTheDatabaseRefusesAndGoesOnPastABodyMissingOnTheServer()
        Exec(db, "INSERT INTO m_file_info VALUES (7, 0, -2, '消失', @p, 'gone.doc', 0, '2026/12/15 09:00:00', 5)", id & "-7-0")
        ' The trigger makes the database refuse to delete version 1 of file 5. File 7's body was
        ' never uploaded.
        Exec(db, "CREATE TRIGGER keep BEFORE DELETE ON m_file_info WHEN old.file_no = 5 AND old.file_ver = 1 BEGIN SELECT RAISE(ABORT, 'locked'); END")
        RunAsAdministrator(Of Form1)(Sub(f)
                Dim list = Ctl(Of ListView)(f, "ListView1")
                list.Items(0).Selected = True
                ' Row 2 is file 7. One Yes answers the question, and two Oks answer one error
                ' each.
                list.Items(2).Selected = True
                Ctl(Of Button)(f, "Button3").PerformClick()
                Assert.Equal({"5.1", "5.0"}, Items(f))
            End Sub, d.Answer(DialogResult.Yes), d.Ok, d.Ok)
        Assert.Equal(2, d.Texts.Where(Function(t) t.StartsWith("次のエラーが発生したため削除できません。")).Count())
        Assert.True(OnServer(5, 1))
        Assert.Empty(Rows(db, "SELECT * FROM m_file_info WHERE file_no = 7", "file_no"))
    End Sub
End Class
