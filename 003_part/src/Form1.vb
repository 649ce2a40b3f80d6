' Lets an administrator browse, download and delete file records kept in the m_file_info table of
' a LocalDB database, whose files live on an FTP server. Load reads the database path and FTP
' settings from the current user's registry, opens Cn and shows Form2 modally. The list is filled
' only when Form2 has set ReturnDialog to True. Selecting a row stores that row's file_save value
' in SV_file_save, and the download and delete handlers append it to FTP_URL to address the file
' on the server. The delete and download buttons stay disabled until a row is selected, and every
' reload of the list disables them again.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports Microsoft.Win32

Public Class Form1
    Public ReturnDialog As Boolean
    Public SV_file_save As String
    Public full_filename As String

    '****************************************************
    ' ロード
    '****************************************************
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Any failure in the steps below lands in the Catch, which shows the message and leaves
        ' both buttons disabled. Such failures include a missing registry key, an unreachable
        ' database or a bad row.
        Try


            Dim regKey As RegistryKey
            ' OpenSubKey opens the key read-only and returns Nothing when the key does not exist,
            ' so the next GetValue then throws.
            regKey = Registry.CurrentUser.OpenSubKey(
                                  "software\jalmetra\ファイル管理システム：ローカル：FTP")
            DB_Cnnect = regKey.GetValue("SQL_FILE")
            FTP_URL = regKey.GetValue("FTP_URL")        'FTP URL
            FTP_USER = regKey.GetValue("FTP_USER")        'FTP USER
            ' The stored password goes through DC_password with a fixed key before it is kept in
            ' FTP_PASSWORD. Form2 passes the typed login password through EC_password with the
            ' same key.
            FTP_PASSWORD = DC_password(regKey.GetValue("FTP_PASSWORD"), "a1b2c3d4e5f6g7")       '復号化

            regKey.Close()
            '****************************************************
            ' データベースに接続
            '****************************************************
            Cn.ConnectionString = "Data Source=(LocalDB)\MSSQLLocalDB;" &
                 "AttachDbFilename=" & DB_Cnnect & ";" &
                 "Integrated Security=True;Connect Timeout=30 "
            ' Cn stays open for the life of the form, and every handler below runs its commands on
            ' it until Form1_Closed closes it.
            Cn.Open()

            '****************************************************
            ' 管理者認証
            '****************************************************
            Form2.ShowDialog()
            ' Form2 sets ReturnDialog before hiding itself. On False the list is never filled, and
            ' delete, download and the deleted-rows filter are all turned off.
            If Not ReturnDialog Then
                Button3.Enabled = False
                Button4.Enabled = False
                CheckBox1.Enabled = False
                Return
            End If

            '****************************************************
            ' リードデータ作成
            '****************************************************
            Dim Cmd As SqlCommand
            Dim Result As SqlDataReader
            Cmd = Cn.CreateCommand

            ' The first view lists only records with folder_no = -2, the same query CheckBox1 uses
            ' when unchecked. The sort groups each file_no's versions together, highest file_ver
            ' first.
            Cmd.CommandText = "SELECT *  FROM m_file_info " &
                            " WHERE folder_no = -2" &
                            "  ORDER BY file_no, file_ver DESC"
            Result = Cmd.ExecuteReader

            Cmd.Dispose()
            '****************************************************
            ' リストビュー作成
            '****************************************************
            ListView1.Clear()
            ListView1.Columns.Add("ファイルNO", 70)
            ListView1.Columns.Add("ファイル履歴", 70)
            ListView1.Columns.Add("ファイル名(表示)", 250)
            ListView1.Columns.Add("ファイル名(実体)", 200)
            ListView1.Columns.Add("削除", 50)
            ListView1.Columns.Add("登録年月日", 150)
            ListView1.Columns.Add("サイズ", 100, HorizontalAlignment.Right)

            ' row starts at 0 and always equals the index of the item just added, so the SubItems
            ' calls attach to that item. It is also passed as the second argument of Items.Add.
            Dim row As Integer
            Do While Result.Read
                ListView1.Items.Add(Result("file_no").ToString, row)
                ListView1.Items(row).SubItems.Add(Result("file_ver").ToString)
                ListView1.Items(row).SubItems.Add(Result("file_view").ToString)
                ListView1.Items(row).SubItems.Add(Result("file_org").ToString)
                ' A del_flag of 0 leaves the column blank; any other value shows the deletion
                ' mark.
                If Result("del_flag").ToString = "0" Then
                    ListView1.Items(row).SubItems.Add("")
                Else
                    ListView1.Items(row).SubItems.Add("削除")
                End If
                ListView1.Items(row).SubItems.Add(Result("sakusei").ToString)
                ' size is converted to a Long and shown with thousands separators, so 1234567
                ' becomes 1,234,567.
                ListView1.Items(row).SubItems.Add(CLng(Result("size")).ToString("#,##0"))

                row = row + 1
            Loop
            Result.Close()
            Button3.Enabled = False
            Button4.Enabled = False
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf &
                            ex.Message, "ファイル管理システム")
            Button3.Enabled = False
            Button4.Enabled = False
        End Try

    End Sub

    '****************************************************
    ' 画面が閉じる
    '****************************************************
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Releases the connection opened in Form1_Load.
        Cn.Close()
        Cn.Dispose()
    End Sub

    '****************************************************
    ' リストビュー KWY セット
    '****************************************************
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        Dim Cmd As SqlCommand
        Dim Result As SqlDataReader

        ' SelectedIndexChanged also fires when the selection is cleared; with nothing selected the
        ' buttons keep their current state.
        If ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        '********************************************
        ' SQL　読込
        '********************************************
        Cmd = Cn.CreateCommand
        ' Looks up the first selected row by its file_no and file_ver text, the same pair
        ' Button3_Click uses as the key for its DELETE.
        Cmd.CommandText = "SELECT * FROM m_file_info " &
                         " WHERE file_no = @file_no" &
                         " AND   file_ver = @file_ver"
        Cmd.Parameters.AddWithValue("@file_no", ListView1.SelectedItems(0).SubItems(0).Text)
        Cmd.Parameters.AddWithValue("@file_ver", ListView1.SelectedItems(0).SubItems(1).Text)
        Result = Cmd.ExecuteReader

        Cmd.Dispose()
        ' The reader is read once, and file_save is copied into SV_file_save, which Button4_Click
        ' needs to build the FTP path.
        Result.Read()
        SV_file_save = Result("file_save").ToString
        Result.Close()
        Button3.Enabled = True
        Button4.Enabled = True
    End Sub

    '****************************************************
    ' ダウンロード
    '****************************************************
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The save dialog is prefilled with file_org, the real file name column, while the server
        ' copy is fetched by the SV_file_save value set on selection.
        SaveFileDialog1.FileName = ListView1.SelectedItems(0).SubItems(3).Text
        Dim ret As System.Windows.Forms.DialogResult = SaveFileDialog1.ShowDialog()
        Dim SvFile As String = SaveFileDialog1.FileName

        ' Cancelling the dialog leaves everything untouched.
        If ret = DialogResult.OK Then
            Try
                ' FTP_URL and file_save are joined as plain strings with nothing added between
                ' them, so FTP_URL has to carry any trailing separator itself.
                Dim uri As New Uri(FTP_URL & SV_file_save)

                ' Ftp接続オブジェクトの作成
                Dim ftpReq As FtpWebRequest = _
                    CType(WebRequest.Create(uri), FtpWebRequest)
                ' ユーザー名とパスワードを指定
                ftpReq.Credentials = New NetworkCredential(FTP_USER, FTP_PASSWORD)
                ' MethodにWebRequestMethods.Ftp.DownloadFileを指定
                ftpReq.Method = "RETR"
                '要求完了後に接続を閉じる
                ftpReq.KeepAlive = False
                'バイナリファイルの指定
                ftpReq.UseBinary = True
                'アクティブモードで接続
                ftpReq.UsePassive = False
                ' GetResponse sends the request, and a login, path or transfer failure raises an
                ' exception that the Catch below reports.
                Dim ftpRes As FtpWebResponse = CType(ftpReq.GetResponse(), FtpWebResponse)
                ' 受信したデータ
                Dim resStrem As Stream = ftpRes.GetResponseStream()
                'ダウンロードファイルの書き込み先ストリーム(FileStream)を用意する
                Using fileStrem As New FileStream(SvFile, FileMode.Create, FileAccess.Write)

                    'データをダウンロードする
                    Dim readSize As Integer
                    ' The target file opened with FileMode.Create replaces any existing file of
                    ' that name. Read can return fewer bytes than asked, so only readSize bytes
                    ' are written on each pass. A 2,500-byte file might arrive as 1024, 1024 and
                    ' 452 bytes, and then a 0 ends the loop.
                    Dim rBuff(1023) As Byte '1024バイトバッファー
                    Do
                        'resStremからデータを最大数rBuffに読込む
                        readSize = resStrem.Read(rBuff, 0, rBuff.Length)
                        '0の場合読込み完了
                        If readSize = 0 Then Exit Do
                        'ファイルに書き込む
                        fileStrem.Write(rBuff, 0, readSize)
                    Loop
                End Using
                ' The FTP streams are closed after the Using block has flushed and closed the
                ' local file.
                resStrem.Close()
                ftpRes.Close()
                MessageBox.Show("ファイルがダウンロードされました。" & vbCrLf &
                                ListView1.SelectedItems(0).SubItems(3).Text, "管理者用ファイル管理")

            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf &
                                ex.Message, "管理者用ファイル管理")
            End Try
        End If

    End Sub

    '****************************************************
    ' 削除
    '****************************************************
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The Yes branch is empty, so execution falls through to the deletion; No returns before
        ' anything is touched.
        Dim ans As DialogResult = MessageBox.Show("ファイルを削除しますか？",
                                                    "管理者用ファイル管理",
                                                    MessageBoxButtons.YesNo,
                                                    MessageBoxIcon.Question
                                                    )
        Select Case ans
            Case DialogResult.Yes
            Case DialogResult.No
                Return
        End Select

        '********************************************
        ' SQL　読込
        '********************************************
        Dim Cmd As SqlCommand
        Dim Result As SqlDataReader

        ' Each selected row is handled in turn. The list is rebuilt only after the loop, so
        ' SelectedItems keeps its indexes while the loop runs.
        For cnt As Integer = 0 To ListView1.SelectedItems.Count - 1
            ' file_save is read before the DELETE because the row that holds it is removed next.
            ' When the loop ends, SV_file_save holds the last processed row's value.
            Cmd = Cn.CreateCommand
            Cmd.CommandText = "SELECT * FROM m_file_info " &
                        " WHERE file_no = @file_no" &
                        " AND   file_ver = @file_ver"
            Cmd.Parameters.AddWithValue("@file_no", ListView1.SelectedItems(cnt).SubItems(0).Text)
            Cmd.Parameters.AddWithValue("@file_ver", ListView1.SelectedItems(cnt).SubItems(1).Text)
            Result = Cmd.ExecuteReader
            Cmd.Dispose()
            Result.Read()
            SV_file_save = Result("file_save").ToString
            Result.Close()
            '********************************************
            ' SQL　削除
            '********************************************
            Cmd = Cn.CreateCommand
            Try
                Cmd.CommandText = "DELETE FROM m_file_info " &
                        " WHERE file_no = @file_no" &
                        " AND   file_ver = @file_ver"
                Cmd.Parameters.AddWithValue("@file_no", ListView1.SelectedItems(cnt).SubItems(0).Text)
                Cmd.Parameters.AddWithValue("@file_ver", ListView1.SelectedItems(cnt).SubItems(1).Text)
                ' The record is deleted first and the server file second. A failed FTP delete
                ' therefore leaves the record gone but the file still on the server, with only a
                ' message shown.
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため削除できません。" & vbCrLf &
                                    ex.Message, "削除")
                ' レコードが残るためFTPファイルも残す
                Cmd.Dispose()
                Continue For
            End Try
            Cmd.Dispose()
            '********************************************
            ' FTPファイル削除
            '********************************************
            Try
                Dim uri As New Uri(FTP_URL & SV_file_save)
                Dim req As FtpWebRequest = CType(WebRequest.Create(uri), FtpWebRequest)
                'ユーザー名とパスワードを指定
                req.Credentials = New NetworkCredential(FTP_USER, FTP_PASSWORD)

                'MethodにDELEを指定
                req.Method = "DELE"

                ' The response is only closed; any error from the server arrives as an exception
                ' from GetResponse.
                Dim res As FtpWebResponse = CType(req.GetResponse(), FtpWebResponse)
                res.Close()
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため削除できません。" & vbCrLf &
                                    ex.Message, "削除")
            End Try

        Next cnt

        '********************************************
        ' リストビュー　再表示
        '********************************************
        Cmd = Cn.CreateCommand

        ' The refreshed list follows CheckBox1. Checked shows every record with del_flag = 1 in
        ' any folder; unchecked returns to the folder_no = -2 view used at load.
        If CheckBox1.Checked Then
            Cmd.CommandText = "SELECT *  FROM m_file_info " &
                            " WHERE del_flag = 1 " &
                            " ORDER BY file_no, file_ver DESC"
        Else
            Cmd.CommandText = "SELECT *  FROM m_file_info " &
                            " WHERE folder_no = -2" &
                            " ORDER BY file_no, file_ver DESC"
        End If
        Result = Cmd.ExecuteReader

        Cmd.Dispose()
        '****************************************************
        ' リストビュー作成
        '****************************************************
        ListView1.Items.Clear()
        Dim row As Integer
        Do While Result.Read
            ListView1.Items.Add(Result("file_no").ToString, row)
            ListView1.Items(row).SubItems.Add(Result("file_ver").ToString)
            ListView1.Items(row).SubItems.Add(Result("file_view").ToString)
            ListView1.Items(row).SubItems.Add(Result("file_org").ToString)
            If Result("del_flag").ToString = "0" Then
                ListView1.Items(row).SubItems.Add("")
            Else
                ListView1.Items(row).SubItems.Add("削除")
            End If
            ListView1.Items(row).SubItems.Add(Result("sakusei").ToString)
            ListView1.Items(row).SubItems.Add(CLng(Result("size")).ToString("#,##0"))

            row = row + 1
        Loop
        Result.Close()
        ' The selection went away with the cleared items, so the buttons stay disabled until a new
        ' row is picked.
        Button3.Enabled = False
        Button4.Enabled = False

    End Sub

    '****************************************************
    ' 削除チェックボックス
    '****************************************************
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Dim Cmd As SqlCommand
        Dim Result As SqlDataReader

        '********************************************
        ' SQL　読込
        '********************************************
        Cmd = Cn.CreateCommand
        ' These are the same two queries as the refresh after deletion. The checked view filters
        ' on del_flag and the unchecked view on folder_no.
        If CheckBox1.Checked Then
            Cmd.CommandText = "SELECT *  FROM m_file_info " &
                            " WHERE del_flag = 1 " &
                            " ORDER BY file_no, file_ver DESC"
        Else
            Cmd.CommandText = "SELECT *  FROM m_file_info " &
                            " WHERE folder_no = -2" &
                            " ORDER BY file_no, file_ver DESC"
        End If
        Result = Cmd.ExecuteReader

        Cmd.Dispose()
        '****************************************************
        ' リストビュー作成
        '****************************************************
        ListView1.Items.Clear()
        Dim row As Integer
        ' Rows are rebuilt with the same column layout and formatting as in Form1_Load.
        Do While Result.Read
            ListView1.Items.Add(Result("file_no").ToString, row)
            ListView1.Items(row).SubItems.Add(Result("file_ver").ToString)
            ListView1.Items(row).SubItems.Add(Result("file_view").ToString)
            ListView1.Items(row).SubItems.Add(Result("file_org").ToString)
            If Result("del_flag").ToString = "0" Then
                ListView1.Items(row).SubItems.Add("")
            Else
                ListView1.Items(row).SubItems.Add("削除")
            End If
            ListView1.Items(row).SubItems.Add(Result("sakusei").ToString)
            ListView1.Items(row).SubItems.Add(CLng(Result("size")).ToString("#,##0"))

            row = row + 1
        Loop
        Result.Close()
        Button3.Enabled = False
        Button4.Enabled = False

    End Sub
End Class
