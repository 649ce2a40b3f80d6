' Desktop front end for a file store that keeps a folder tree and file records in a LocalDB SQL
' Server database and the file contents on an FTP server. Form1_Load reads the database path and
' FTP settings from the current user's registry, opens the shared connection Cn, shows Form2
' modally, and then fills the group combo box and the root of the tree. Selecting a tree node
' loads its child folders and that folder's file versions into ListView1. Selecting a list row
' loads the file tab and stores SV_file_save and len, which the download handler reads later. The
' buttons add, change or delete folders and pick, upload, update, mark deleted or download files;
' every file change reloads the list with the same query. RetKanri "0" limits the queries to the
' groups of the user in StrNo and hides the delete buttons.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.IO


Public Class Form1
    ''' <summary>
    ''' Read by Form1_Load right after Form2.ShowDialog returns; False disables every button, clears
    ''' the tree and leaves the method before anything else loads.
    ''' </summary>
    Public ReturnDialog As Boolean
    ''' <summary>
    ''' Server-side storage name (the file_save column) of the file row selected last. It is
    ''' appended to FTP_URL both for the size request on selection and for the download in
    ''' Button4_Click, so a download always fetches the row selected most recently.
    ''' </summary>
    Public SV_file_save As String
    ''' <summary>
    ''' Full local path chosen in Button5_Click. Button1_Click reads it for the file size, the
    ''' stored length and the upload stream.
    ''' </summary>
    Public full_filename As String
    ''' <summary>
    ''' Byte total used as the divisor for ProgressBar1. It is set from the FTP SIZE reply when a
    ''' row is selected and from the local file length before an upload.
    ''' </summary>
    Public len As Long
    Public StrNo As String
    ''' <summary>
    ''' "0" adds the user and group filters to the queries and hides the delete buttons; "1" only
    ''' changes the window title. With any other value neither branch runs, so queries are
    ''' unfiltered and the buttons stay visible.
    ''' </summary>
    Public RetKanri As String

    '--------------------------------------------------------------------------
    '   フォームロード処理
    '--------------------------------------------------------------------------
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CMD As SqlCommand
        Dim stSQL As String
        Dim PASS As String
        Dim DR As SqlDataReader

        ' The registry read, the connection and all loading share this Try. Any failure, including
        ' a missing registry key (OpenSubKey then returns Nothing and GetValue throws), shows the
        ' message and leaves every button disabled.
        Try
            '   レジストリからデータファイル保存場所の読込
            Dim RK As RegistryKey
            RK = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\ファイル管理システム：ローカル：FTP")
            ' Path of the database file that the LocalDB connection string attaches below.
            DB_Cnnect = RK.GetValue("SQL_FILE")
            FTP_URL = RK.GetValue("FTP_URL")
            FTP_USER = RK.GetValue("FTP_USER")
            PASS = RK.GetValue("FTP_PASSWORD")
            ' The stored password value is passed through DC_password with a fixed second
            ' argument, and the result becomes the FTP credential used by every transfer.
            FTP_PASSWORD = DC_password(PASS, "a1b2c3d4e5f6g7")
            RK.Close()

            '   SQL 接続文字列設定
            Cn.ConnectionString =
                "Data Source=(LocalDB)\MSSQLLocalDB" _
                & ";AttachDbFilename=" & DB_Cnnect _
                & ";Integrated Security=True" _
                & ";Connect Timeout=30 "

            '   SQL サーバー接続
            Cn.Open()

            'フォームのインスタンスを作成
            Form2.ShowDialog()
            ' Exit Sub here leaves the whole method, so in this case the list columns are not
            ' created and the non-administrator button hiding further down does not run.
            If ReturnDialog = False Then
                '   コントロール初期化
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                Button5.Enabled = False
                Button6.Enabled = False
                Button7.Enabled = False
                Button8.Enabled = False
                Button9.Enabled = False
                TreeView1.Nodes.Clear()

                Exit Sub
            End If

            '   グループコンボボックス作成
            CMD = Cn.CreateCommand
            ' Administrators get every row of m_group. Non-administrators get only the groups
            ' joined to their user_no through tbl_group.
            stSQL = "SELECT m_group.group_no,m_group.group_name "
            stSQL = stSQL & " FROM m_group "
            If RetKanri = "0" Then
                stSQL = stSQL & " LEFT JOIN tbl_group ON m_group.group_no = tbl_group.group_no "
                stSQL = stSQL & " WHERE user_no = @user_no"
                CMD.Parameters.AddWithValue("@user_no", If(StrNo, String.Empty))
            End If

            CMD.CommandText = stSQL
            DR = CMD.ExecuteReader
            CMD.Dispose()

            ' The fixed first entry carries code "000". Across this form, "000" is the group_no of
            ' folders open to all users: it selects icon 0, appears in the ROOT insert and opens
            ' files to non-administrators in search.
            ComboBox1.Items.Add(New ComboItem("全ユーザ", "000"))
            Do While DR.Read()
                ComboBox1.Items.Add(New ComboItem(DR("group_name").ToString, DR("group_no").ToString))
            Loop
            ' No group is preselected; TreeView1_AfterSelect later sets the combo text from the
            ' selected folder.
            ComboBox1.SelectedIndex = -1
            DR.Close()

            '   ルートツリー作成
            CMD = Cn.CreateCommand
            ' A root folder is a row whose p_folder_no is -1. Only the first such row becomes the
            ' top node, keyed by its folder_no so node Name can be used as @folder_no.
            CMD.CommandText = "SELECT * FROM m_folder_info WHERE p_folder_no = -1 "
            DR = CMD.ExecuteReader
            CMD.Dispose()
            If DR.Read() Then
                TreeView1.Nodes.Add(DR("folder_no").ToString, DR("folder_name").ToString, 0, 0)
            Else
                ' With no root row, a node keyed "0" is shown and a matching row is written so
                ' that the next start finds a root.
                TreeView1.Nodes.Add("0", "ROOT", 0, 0)
                DR.Close()

                '   データベース追加
                CMD.ExecuteNonQuery()
                ' The inserted row is folder 0 with parent -1, open to all users ("000") and not
                ' deleted. Button7_Click relies on the root node's Name being "0".
                CMD.CommandText = _
                "INSERT INTO m_folder_info(folder_no,p_folder_no,folder_name,group_no,del_flag)" _
                & " VALUES (0,-1,N'ROOT','000',0)"
                CMD.ExecuteNonQuery()
                CMD.Dispose()

            End If

            '   フォルダボタン制御
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False
            Button9.Enabled = True          '   検索

            ' In the branch that created ROOT the reader was already closed above; this Close
            ' covers the branch that found a root row.
            DR.Close()

        Catch ex As Exception
            ' Any load error leaves the form usable only for viewing the empty tree: every button
            ' including search is disabled.
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "ファイル管理")

            '   フォルダボタン制御
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False
            Button9.Enabled = False


            TreeView1.Nodes.Clear()

        End Try

        ' Column order is relied on elsewhere: subitem 0 is file_no, 1 is file_ver and 3 is the
        ' real file name, which the selection, update, delete and download handlers read.
        ListView1.Clear()
        ListView1.Columns.Add("ファイルNO", 70)
        ListView1.Columns.Add("ファイル履歴", 70)
        ListView1.Columns.Add("ファイル名(表示)", 250)
        ListView1.Columns.Add("ファイル名(実体)", 200)
        ListView1.Columns.Add("削除", 50)
        ListView1.Columns.Add("登録年月日", 150)
        ListView1.Columns.Add("サイズ", 100, HorizontalAlignment.Right)

        '   管理者でない場合
        If RetKanri = "0" Then
            ' The buttons are hidden rather than disabled, because other handlers set their
            ' Enabled state freely.
            Button3.Visible = False             '   ファイル削除
            Button6.Visible = False             '  フォルダ削除
        End If

        If RetKanri = "1" Then
            Me.Text = "ファイル管理（管理者）"
        End If

    End Sub

    '--------------------------------------------------------------------------
    '   フォームクロース処理
    '--------------------------------------------------------------------------
    Private Sub Form1_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Cn is shared by every handler and stays open for the form's lifetime; it is released
        ' only here.
        Cn.Close()
        Cn.Dispose()
    End Sub

    '--------------------------------------------------------------------------
    '   フォルダー選択処理
    '--------------------------------------------------------------------------
    Private Sub TreeView1_AfterSelect_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim NodeName As String
        ' Node Name holds the folder_no, because every node is added with folder_no as its key.
        NodeName = e.Node.Name                          ' フォルダーNo

        '   子ノード読込
        TreeView1.SelectedNode.Nodes.Clear()

        '   子ノード読込
        Dim SK As SqlCommand
        Dim SCOM As String
        Dim DR As SqlDataReader
        Dim I As Integer

        ' The node's children are cleared and rebuilt on each selection, so the tree shows the
        ' current rows without duplicating nodes.
        SK = Cn.CreateCommand
        ' Administrators see every child, deleted ones included. For non-administrators AND binds
        ' tighter than OR, so a child is listed when it is in one of the user's groups and not
        ' deleted, or when it is an all-users ("000") folder that is not deleted.
        SCOM = "SELECT folder_no,folder_name,m_folder_info.group_no,m_group.group_name,del_flag "
        SCOM = SCOM & " FROM m_folder_info "
        SCOM = SCOM & " LEFT JOIN m_group ON m_folder_info.group_no = m_group.group_no "
        If RetKanri = "0" Then
            SCOM = SCOM & " LEFT JOIN tbl_group ON m_folder_info.group_no = tbl_group.group_no "
        End If
        SCOM = SCOM & " WHERE p_folder_no = @folder_no"
        SK.Parameters.AddWithValue("@folder_no", NodeName)
        If RetKanri = "0" Then
            SCOM = SCOM & " AND   user_no = @user_no"
            SK.Parameters.AddWithValue("@user_no", If(StrNo, String.Empty))
            SCOM = SCOM & " AND   m_folder_info.del_flag = 0"
            SCOM = SCOM & " OR    m_folder_info.p_folder_no = @folder_no"
            SCOM = SCOM & " AND   m_folder_info.group_no = '000'"
            SCOM = SCOM & " AND   m_folder_info.del_flag = 0"

        End If
        SK.CommandText = SCOM
        DR = SK.ExecuteReader()
        SK.Dispose()
        ' Icon index: 0 for an all-users folder, 1 for a group folder, and 2 (the red icon) for a
        ' deleted folder, which overrides both.
        While DR.Read()
            ' アイコン設定
            If DR("group_no").ToString = "000" Then
                I = 0
            Else
                I = 1
            End If
            '   削除の場合赤ファイル
            If DR("del_flag") = 1 Then
                I = 2
            End If

            e.Node.Nodes.Add(DR("folder_no").ToString, DR("folder_name").ToString, I, I)
        End While
        DR.Close()

        '   選択中の情報をフォルダー情報に設定
        Dim SK2 As SqlCommand
        ' Reads the selected folder itself to fill the folder tab. The node's Name must match an
        ' existing folder_no row, because the column reads below need that row.
        SK2 = Cn.CreateCommand
        SK2.CommandText = _
        "SELECT folder_name,m_folder_info.group_no,m_group.group_name,del_flag " _
        & " FROM m_folder_info " _
        & " LEFT JOIN m_group ON m_folder_info.group_no = m_group.group_no " _
        & " WHERE folder_no = @folder_no"
        SK2.Parameters.AddWithValue("@folder_no", NodeName)

        DR = SK2.ExecuteReader()
        DR.Read()
        SK2.Dispose()
        TextBox3.Text = DR("folder_name").ToString
        ' An all-users folder shows the same label as the combo's first entry instead of a group
        ' name.
        If DR("group_no").ToString = "000" Then                 '   全ユーザ
            ComboBox1.Text = "全ユーザ"
        Else
            ComboBox1.Text = DR("group_name").ToString
        End If

        '   削除フラグ
        If DR("del_flag").ToString = "0" Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If

        DR.Close()

        ' フォルダー展開
        e.Node.Expand()

        ' フォルダー削除
        ' 子フォルダがない場合ボタンをクリック可能
        If TreeView1.SelectedNode.GetNodeCount(True) = 0 Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


        '   フォルダー選択
        Button7.Enabled = True
        Button8.Enabled = True

        ' アイテム一覧読込
        Dim SK1 As SqlCommand
        SK1 = Cn.CreateCommand
        ' The ordering puts each file's newest version first, which the red marking below depends
        ' on. Non-administrators do not see rows flagged deleted.
        SCOM = "SELECT file_no,file_ver,file_view,file_org,sakusei,m_file_info.del_flag,size "
        SCOM = SCOM & " FROM m_file_info "
        SCOM = SCOM & " WHERE folder_no = @folder_no"
        SK1.Parameters.AddWithValue("@folder_no", NodeName)

        ' 管理でない場合削除項目は表示しない
        If RetKanri = "0" Then
            SCOM = SCOM & " AND m_file_info.del_flag = 0 "
        End If
        SCOM = SCOM & " ORDER BY file_no, file_ver DESC"
        SK1.CommandText = SCOM
        DR = SK1.ExecuteReader()
        SK1.Dispose()
        Dim A As Integer = 0

        ' Counts rows since file_no last changed. For rows (5,2),(5,1),(5,0),(6,0) the counts are
        ' 0,1,2,0, so (5,1) and (5,0) turn red and only the newest version of each file stays
        ' black.
        Dim ver0_cnt As Integer                        '   VER 0 以外のカウント
        ver0_cnt = A
        Dim ver0_no As Long                             '   VER0 ファイルＮＯ
        ver0_no = -1

        ' アイテムクリア
        ListView1.Items.Clear()
        Do While DR.Read()
            ' ファイルNO
            ListView1.Items.Add(DR("file_no").ToString, A)

            '   バージョン
            ListView1.Items(A).SubItems.Add(DR("file_ver").ToString)
            ' ファイル表示名
            ListView1.Items(A).SubItems.Add(DR("file_view").ToString)
            ' ファイル実体名
            ListView1.Items(A).SubItems.Add(DR("file_org").ToString)
            ' 削除フラグ
            If DR("del_flag").ToString = "0" Then
                ListView1.Items(A).SubItems.Add("")
            Else
                ListView1.Items(A).SubItems.Add("削除")
            End If
            ' 作成日付
            ListView1.Items(A).SubItems.Add(DR("sakusei").ToString)

            'ファイルサイズ
            ListView1.Items(A).SubItems.Add(CLng(DR("size")).ToString("#,##0"))

            '-------------------------------------------------------
            ' ファイルＮＯ勘定
            '-------------------------------------------------------
            If ver0_no <> DR("file_no") Then
                ver0_cnt = 0
                ver0_no = DR("file_no")
            Else
                ver0_cnt = ver0_cnt + 1
            End If
            ' Only older versions are red; the first row of each file_no keeps the default color.
            If ver0_cnt <> 0 Then
                ListView1.Items(A).ForeColor = Color.Red
            End If

            A = A + 1                                       '   VER 0 負カウント
        Loop

        DR.Close()

        ' フォルダー展開
        e.Node.Expand()

        ' 表示初期化
        TextBox1.Text = ""
        TextBox2.Text = ""
        CheckBox1.Checked = False

        ' ボタン属性
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = True

        ' フォルダタブ選択
        TabControl1.SelectedIndex = 1

    End Sub

    '--------------------------------------------------------------------------
    '   ファイル選択処理
    '--------------------------------------------------------------------------
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim SK As SqlCommand
        Dim SCOM As String
        Dim DR As SqlDataReader

        '   アイテムを選択していない場合
        If ListView1.SelectedItems.Count = 0 Then
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Exit Sub
        End If

        '   選択中の情報をファイル情報に設定
        SK = Cn.CreateCommand
        ' A file row is identified by file_no together with file_ver, both taken as text from
        ' subitems 0 and 1 of the first selected row.
        SCOM = "SELECT * " _
            & "FROM m_file_info " _
            & " WHERE file_no = @file_no" _
            & " AND   file_ver = @file_ver"
        SK.CommandText = SCOM
        SK.Parameters.AddWithValue("@file_no", ListView1.SelectedItems(0).SubItems(0).Text)
        SK.Parameters.AddWithValue("@file_ver", ListView1.SelectedItems(0).SubItems(1).Text)

        DR = SK.ExecuteReader()
        SK.Dispose()
        ' The row was listed from the same table a moment earlier, so a matching record is
        ' expected.
        DR.Read()

        '   ファイル表示名
        TextBox1.Text = DR("file_view").ToString

        '   ファイル実体名
        TextBox2.Text = DR("file_org").ToString

        '   ファイル名
        SV_file_save = DR("file_save").ToString

        '   削除フラグ
        If DR("del_flag").ToString = "0" Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        DR.Close()

        ' ボタン属性
        Button1.Enabled = False
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        '   アイテムのサイズチェック

        Try
            ' An FTP SIZE request fills len for the download progress. On failure the message is
            ' shown and len keeps its previous value.
            Dim FTP_Req As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create(New Uri(FTP_URL & SV_file_save)), System.Net.FtpWebRequest)
            FTP_Req.Credentials = New System.Net.NetworkCredential(FTP_USER, FTP_PASSWORD)

            '   ファイルの詳細な情報を取得するためSIZEメソッドを使う
            FTP_Req.Method = System.Net.WebRequestMethods.Ftp.GetFileSize

            Dim ftpRes As System.Net.FtpWebResponse = CType(FTP_Req.GetResponse(), System.Net.FtpWebResponse)
            len = ftpRes.ContentLength
            ftpRes.Close()
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "ファイル管理")
        End Try

        ' Switches to the file tab (index 0), while folder selection switches to index 1.
        TabControl1.SelectedIndex = 0                       ' ファイルタブ選択
    End Sub
    '--------------------------------------------------------------------------
    '   検索中処理
    '--------------------------------------------------------------------------
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' アイテム一覧読込
        Dim SK1 As SqlCommand
        ' Search runs across all folders and replaces the list with the matches.
        SK1 = Cn.CreateCommand

        ' 管理者でない場合検索項目は権限がある場合のみ
        Dim SCOM As String                          '   発行SQL文
        ' DISTINCT drops the repeated rows that the LEFT JOIN to tbl_group yields, one per group
        ' member. folder_no -2 holds files removed by Button3 or Button6, so they never appear in
        ' search.
        SCOM = "SELECT distinct file_no, file_ver,file_view,file_org,m_file_info.del_flag,sakusei,size " _
            & " FROM m_file_info " _
            & " INNER JOIN m_folder_info ON m_file_info.folder_no = m_folder_info.folder_no " _
            & " LEFT  JOIN tbl_group ON m_folder_info.group_no = tbl_group.group_no " _
            & " WHERE m_file_info.folder_no != -2 "

        ' 管理者でない場合追加選択条件
        If RetKanri = "0" Then
            SCOM = SCOM & " AND m_folder_info.group_no = '000' "
            SCOM = SCOM & " AND m_file_info.del_flag = 0 "
        End If

        ' 検索条件
        If TextBox5.Text <> "" Then
            SCOM = SCOM & " AND file_view LIKE @file_view"
            SK1.Parameters.AddWithValue("@file_view", "%" & TextBox5.Text & "%")
        End If
        If TextBox4.Text <> "" Then
            SCOM = SCOM & " AND file_org  LIKE @file_org"
            SK1.Parameters.AddWithValue("@file_org", "%" & TextBox4.Text & "%")
        End If
        ' The mask text is compared with its empty form. A typed value is used as a prefix of
        ' sakusei, which Button1 writes as "yyyy/MM/dd HH:mm:ss".
        If MaskedTextBox1.Text <> "____/__/__" Then
            SCOM = SCOM & " AND sakusei   LIKE @sakusei"
            SK1.Parameters.AddWithValue("@sakusei", MaskedTextBox1.Text & "%")
        End If

        ' 管理者でない場合追加選択条件
        If RetKanri = "0" Then
            SCOM = SCOM & " OR  m_file_info.folder_no != -2 "
            SCOM = SCOM & " AND m_folder_info.group_no != '000' "
            SCOM = SCOM & " AND tbl_group.user_no = @user_no "
            SCOM = SCOM & " AND m_file_info.del_flag = 0 "
            SK1.Parameters.AddWithValue("@user_no", If(StrNo, String.Empty))

            ' 検索条件
            If TextBox5.Text <> "" Then
                SCOM = SCOM & " AND file_view LIKE @file_view"
            End If
            If TextBox4.Text <> "" Then
                SCOM = SCOM & " AND file_org  LIKE @file_org"
            End If
            If MaskedTextBox1.Text <> "____/__/__" Then
                SCOM = SCOM & " AND sakusei   LIKE @sakusei"
            End If
        End If

        ' The ordering matches the folder view. Search rows are not colored, however.
        SCOM = SCOM & " ORDER BY file_no, file_ver DESC"

        SK1.CommandText = SCOM
        Dim DR As SqlDataReader
        Dim A As Integer

        Try
            DR = SK1.ExecuteReader()
            SK1.Dispose()

            ' アイテムクリア
            ListView1.Items.Clear()
            ' ボタン属性（選択中のアイテムがなくなるため）
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            ' The label starts at zero so that an empty result still shows a count.
            Label10.Text = "検索結果( 0 件)"
            Do While DR.Read()
                ' ファイルNO
                ListView1.Items.Add(DR("file_no").ToString, A)

                '   バージョン
                ListView1.Items(A).SubItems.Add(DR("file_ver").ToString)
                ' ファイル表示名
                ListView1.Items(A).SubItems.Add(DR("file_view").ToString)
                ' ファイル実体名
                ListView1.Items(A).SubItems.Add(DR("file_org").ToString)
                ' 削除フラグ
                If DR("del_flag").ToString = "0" Then
                    ListView1.Items(A).SubItems.Add("")
                Else
                    ListView1.Items(A).SubItems.Add("削除")
                End If
                ' 作成日付
                ListView1.Items(A).SubItems.Add(DR("sakusei").ToString)

                'ファイルサイズ
                ListView1.Items(A).SubItems.Add(CLng(DR("size")).ToString("#,##0"))
                A = A + 1
                Label10.Text = "検索結果( " & A.ToString & " 件)"

                ' Reading stops after 1000 rows and the label is replaced with a warning instead
                ' of a count.
                If A >= 1000 Then
                    Label10.Text = "検索結果が1000件を超えました。"
                    Exit Do
                End If
            Loop
            DR.Close()

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "ファイル管理")

        End Try

    End Sub

    '--------------------------------------------------------------------------
    '   フォルダー追加処理
    '--------------------------------------------------------------------------
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim NewFlNO As Long                                     '   アイテム管理No

        '   データベース追加（アイテム管理）
        Dim SCMD As SqlCommand

        '   アイテム管理No採番
        SCMD = Cn.CreateCommand
        ' The new number is the highest folder_no plus one, taken from the first row of a
        ' descending read; for example, a highest of 7 gives 8. An empty table gives 1.
        SCMD.CommandText = "SELECT * FROM m_folder_info ORDER BY folder_no DESC"
        Dim DR As SqlDataReader = SCMD.ExecuteReader
        SCMD.Dispose()

        If DR.Read() Then
            NewFlNO = DR("folder_no")
            NewFlNO = NewFlNO + 1
        Else
            NewFlNO = 1
        End If

        DR.Close()

        '   ツリーにフォルダー追加
        TreeView1.SelectedNode.Nodes.Add(CStr(NewFlNO), "新しいファルダ", 0, 0)

        '   データベース追加（フォルダー構成）
        SCMD.ExecuteNonQuery()
        ' The new folder is placed under the selected node (its Name is the parent folder_no),
        ' open to all users and not deleted.
        SCMD.CommandText = _
        "INSERT INTO m_folder_info(folder_no,p_folder_no,folder_name,group_no,del_flag)" _
        & " VALUES (" & CStr(NewFlNO) & ",@p_folder_no,N'新しいファルダ','000',0)"
        SCMD.Parameters.AddWithValue("@p_folder_no", TreeView1.SelectedNode.Name)
        Try
            SCMD.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "ファイル管理")
        End Try
        SCMD.Dispose()

        ' フォルダー展開
        TreeView1.SelectedNode.Expand()


    End Sub
    '--------------------------------------------------------------------------
    '   フォルダー変更処理
    '--------------------------------------------------------------------------
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        '   ツリーにフォルダー変更
        TreeView1.SelectedNode.Text = TextBox3.Text

        ' The icon follows the AfterSelect rules: 2 when deleted, otherwise 0 for all users and 1
        ' for any other group.
        If CheckBox2.Checked = False Then
            TreeView1.SelectedNode.SelectedImageIndex = 0
            TreeView1.SelectedNode.ImageIndex = 0
            If Me.ComboBox1.Text <> "全ユーザ" Then
                TreeView1.SelectedNode.SelectedImageIndex = 1
                TreeView1.SelectedNode.ImageIndex = 1

            End If
        Else
            TreeView1.SelectedNode.SelectedImageIndex = 2
            TreeView1.SelectedNode.ImageIndex = 2
        End If

        '   データベース追加（フォルダー構成）
        Dim SCMD As SqlCommand
        Dim SQL_STR As String

        '   データベース削除
        If Me.CheckBox2.Checked = False Then
            SQL_STR = "del_flag = 0 "
        Else
            SQL_STR = "del_flag = 1 "
        End If

        Dim group_no As String = String.Empty
        ' Group code of the selected combo entry, "000" for the all-users entry.
        group_no = CType(Me.ComboBox1.SelectedItem, ComboItem).ItemCode

        '   データベース追加（アイテム管理）
        SCMD = Cn.CreateCommand
        Dim p_folder_no As String                               '   親フォルダNo
        ' The root node (Name "0") has no Parent, so it keeps -1, which is the parent value
        ' Form1_Load looks for.
        If TreeView1.SelectedNode.Name <> "0" Then              '   選択フォルダがROOTでない場合
            p_folder_no = TreeView1.SelectedNode.Parent.Name    '   親ノードNo
        Else
            p_folder_no = "-1"                                  '   親ノードNO
        End If

        ' Rewrites parent, name, group and flag together from the current tab values.
        SCMD.CommandText = _
            "UPDATE  m_folder_info" _
            & " SET  p_folder_no = @p_folder_no" _
            & ", folder_name = @folder_name" _
            & ", group_no = @group_no," & SQL_STR _
            & " WHERE folder_no = @folder_no"
        SCMD.Parameters.AddWithValue("@p_folder_no", p_folder_no)
        SCMD.Parameters.AddWithValue("@folder_name", TextBox3.Text)
        SCMD.Parameters.AddWithValue("@group_no", If(group_no, String.Empty))
        SCMD.Parameters.AddWithValue("@folder_no", TreeView1.SelectedNode.Name)

        Try
            SCMD.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "ファイル管理")
        End Try
        SCMD.Dispose()

        ' 削除であれば、選択ノード削除
        ' さらに管理者権限であれば
        ' 一般ユーザでは削除と更新が同時に行われた場合、更新できない場合があるため
        If Me.CheckBox2.Checked = True And Me.RetKanri = "0" Then
            TreeView1.SelectedNode.Remove()
        End If

    End Sub

    '--------------------------------------------------------------------------
    '   フォルダー削除処理
    '--------------------------------------------------------------------------
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        '   子フォルダが無い場合のみ実施
        If TreeView1.SelectedNode.GetNodeCount(True) = 0 Then
            '   削除してよいかの最終判断
            Dim retValue As DialogResult
            ' Runs only for a folder with no loaded children, the same rule that enables Button6.
            retValue = MessageBox.Show("フォルダ情報を削除しますか？", "ファイル管理", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If retValue = DialogResult.Yes Then

                '   データベースから削除
                Dim SCmd As SqlCommand
                SCmd = Cn.CreateCommand
                ' The folder row is deleted outright. Its files are then moved to folder -2 rather
                ' than deleted, which hides them from every folder view and from search. Each step
                ' reports its own failure.
                SCmd.CommandText = "DELETE FROM m_folder_info " & " WHERE folder_no = @folder_no"
                SCmd.Parameters.AddWithValue("@folder_no", TreeView1.SelectedNode.Name)
                Try
                    SCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため削除できません。" & vbCrLf & ex.Message, "ファイル管理")
                End Try

                '---------------------------------------------------------------------------
                '   該当フォルダー内のファイルをすべて削除属性にする
                '---------------------------------------------------------------------------
                SCmd.CommandText = "UPDATE  m_file_info" & " SET  folder_no = -2 " & " WHERE folder_no = @folder_no"
                Try
                    SCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため削除変更できません。" & vbCrLf & ex.Message, "ファイル管理")
                End Try

                SCmd.Dispose()

                ' The node is removed after both steps have been attempted, whether or not they
                ' succeeded.
                TreeView1.SelectedNode.Remove()

            End If
        End If

    End Sub

    '--------------------------------------------------------------------------
    '   ファイル選択
    '--------------------------------------------------------------------------
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim fName As String
        Dim result As DialogResult
        ' Adding stays disabled unless a file is chosen.
        Button1.Enabled = False
        OpenFileDialog1.FileName = ""
        ' [開くファイル/Windows]ダイアログを表示し、
        ' [選択されたファイルを読み込み専用で開く] 、または
        ' [キャンセル]がクリックされたとき
        result = OpenFileDialog1.ShowDialog()
        ' FileName was reset above, so a cancelled dialog leaves an empty name, and the OK check
        ' below ignores it.
        fName = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
        full_filename = OpenFileDialog1.FileName              ' ファイル名

        If result = DialogResult.OK Then

            '   ファイル情報を設定
            TextBox1.Text = "新しいファイル"
            TextBox2.Text = fName

            '   削除フラグオフ
            CheckBox1.Checked = False

            '   ファイル追加ボタン許可
            Button1.Enabled = True

            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False

        End If


    End Sub

    '--------------------------------------------------------------------------
    '   ファイル削除
    '--------------------------------------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        '   削除してよいかの最終判断
        Dim retValue As DialogResult
        retValue = MessageBox.Show("ファイルを削除しますか？", "ファイル管理", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If retValue = DialogResult.Yes Then

            '   データベースから削除
            Dim SCmd As SqlCommand
            SCmd = Cn.CreateCommand
            '   物理削除をやめ、フォルダNoを-2にして削除とする
            Try
                ' Deletion only moves this one version (file_no plus file_ver) to folder -2. The
                ' row and the FTP content remain.
                SCmd.CommandText = "UPDATE  m_file_info" _
                    & " SET  folder_no = -2 " _
                    & " WHERE file_no = @file_no" _
                    & " AND   file_ver = @file_ver"
                SCmd.Parameters.AddWithValue("@file_no", ListView1.SelectedItems(0).SubItems(0).Text)
                SCmd.Parameters.AddWithValue("@file_ver", ListView1.SelectedItems(0).SubItems(1).Text)
                SCmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため削除できません。" & vbCrLf & ex.Message, "ファイル管理")
            End Try

            SCmd.Dispose()

            '   アイテム一覧読込
            Dim SK1 As SqlCommand
            ' Reloads the selected folder with the same query and version marking as
            ' TreeView1_AfterSelect.
            SK1 = Cn.CreateCommand

            Dim SCOM As String
            SCOM = "SELECT file_no,file_ver,file_view,file_org,sakusei,m_file_info.del_flag,size "
            SCOM = SCOM & " FROM m_file_info "
            SCOM = SCOM & " WHERE folder_no = @folder_no"
            SK1.Parameters.AddWithValue("@folder_no", TreeView1.SelectedNode.Name)

            ' 管理者でない場合追加選択条件
            If RetKanri = "0" Then
                SCOM = SCOM & " AND m_file_info.del_flag = 0 "
            End If

            SCOM = SCOM & " ORDER BY file_no, file_ver DESC"

            SK1.CommandText = SCOM
            Dim DR As SqlDataReader = SK1.ExecuteReader()
            SK1.Dispose()
            Dim A As Integer = 0

            Dim ver0_cnt As Integer                        '   VER 0 以外のカウント
            ver0_cnt = A
            Dim ver0_no As Long                             '   VER0 ファイルＮＯ
            ver0_no = -1

            ' アイテムクリア
            ListView1.Items.Clear()
            Do While DR.Read()
                ' ファイルNO
                ListView1.Items.Add(DR("file_no").ToString, A)

                '   バージョン
                ListView1.Items(A).SubItems.Add(DR("file_ver").ToString)
                ' ファイル表示名
                ListView1.Items(A).SubItems.Add(DR("file_view").ToString)
                ' ファイル実体名
                ListView1.Items(A).SubItems.Add(DR("file_org").ToString)

                ' 削除フラグ
                If DR("del_flag").ToString = "0" Then
                    ListView1.Items(A).SubItems.Add("")
                Else
                    ListView1.Items(A).SubItems.Add("削除")
                End If
                ' 作成日付
                ListView1.Items(A).SubItems.Add(DR("sakusei").ToString)
                'ファイルサイズ
                ListView1.Items(A).SubItems.Add(CLng(DR("size")).ToString("#,##0"))

                '-------------------------------------------------------
                ' ファイルＮＯ勘定
                '-------------------------------------------------------
                If ver0_no <> DR("file_no") Then
                    ver0_cnt = 0
                    ver0_no = DR("file_no")
                Else
                    ver0_cnt = ver0_cnt + 1
                End If
                If ver0_cnt <> 0 Then
                    ListView1.Items(A).ForeColor = Color.Red
                End If
                A = A + 1                                       '   VER 0 負カウント
            Loop
            DR.Close()


            ' 表示初期化
            TextBox1.Text = ""
            TextBox2.Text = ""
            CheckBox1.Checked = False

            ' ボタン属性
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        End If

    End Sub

    '--------------------------------------------------------------------------
    '   ファイル追加処理
    '--------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        '   ファイル名（表示）未入力の場合
        If TextBox1.Text = "" Then
            MessageBox.Show("ファイル名（表示）を入力してください。", "ファイル追加")
            Exit Sub
        End If

        '   同一フォルダーに同じファイル名（実体）があるか
        Dim SK As SqlCommand
        Dim Fl_folder As String
        Dim DR As SqlDataReader
        Dim Fl_NO As Long
        Dim Fl_Ver As Long

        Fl_folder = TreeView1.SelectedNode.Name                     '   追加するフォルダーNo
        SK = Cn.CreateCommand
        ' フォルダー内にある
        SK.CommandText = "SELECT *" _
            & " FROM m_file_info " _
            & " WHERE folder_no = @folder_no" _
            & " AND   file_org = @file_org" _
            & " ORDER BY file_no, file_ver DESC"
        SK.Parameters.AddWithValue("@folder_no", Fl_folder)
        SK.Parameters.AddWithValue("@file_org", TextBox2.Text)

        DR = SK.ExecuteReader()
        SK.Dispose()
        If DR.Read() Then
            ' ファイルＮＯ採番
            Fl_NO = DR("file_no")
            DR.Close()

            ' AND binds tighter than OR, so this reads rows with this name in the folder, or rows
            ' with this name and number already moved to -2. The highest version plus one is used,
            ' so versions removed by Button3 still count. For example, versions 0 and 1 present
            ' plus a removed version 2 give version 3.
            SK.CommandText = "SELECT *" _
                & " FROM m_file_info " _
                & " WHERE folder_no = @folder_no" _
                & " AND   file_org = @file_org" _
                & " OR    folder_no = -2 " _
                & " AND   file_org = @file_org" _
                & " AND   file_no = " & Fl_NO _
                & " ORDER BY file_no, file_ver DESC"

            ' 版数採番
            DR = SK.ExecuteReader()
            SK.Dispose()
            If DR.Read() Then
                Fl_Ver = DR("file_ver")
                Fl_Ver = Fl_Ver + 1
            Else
                ' 削除されているファイルは採番
                Fl_Ver = 0
            End If

            DR.Close()
        Else
            '   ファイルＮＯ採番
            DR.Close()
            ' New file: highest file_no plus one (41 gives 42), or 0 when the table is empty, and
            ' always version 0.
            SK.CommandText = "SELECT *" _
                & " FROM m_file_info " _
                & " ORDER BY file_no DESC"

            DR = SK.ExecuteReader()
            SK.Dispose()
            If DR.Read() Then
                Fl_NO = DR("file_no")
                Fl_NO = Fl_NO + 1
            Else
                Fl_NO = 0
            End If
            '   版数は０
            Fl_Ver = 0
            DR.Close()
        End If

        '   データベース追加（アイテム管理）
        Try
            '   実ファイルを読込
            Dim fs As New System.IO.FileInfo(full_filename)                 ' 読込んだファイル情報
            Dim fl_len As Long                                              ' ファイルサイズ
            Dim fl_date As String                                           ' 日付

            ' フォルダにあるファイルの大きさを格納
            fl_len = fs.Length
            ' Stored as text in this format, which the search's date prefix is matched against.
            fl_date = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")

            ' NEWID() creates the server-side storage name, so stored contents never collide even
            ' when real names match. @folder_no and @file_org are still attached to SK from the
            ' lookup above; only @file_view is new.
            SK.CommandText = "INSERT INTO m_file_info (  file_no,file_ver,folder_no,file_view,file_save,file_org,del_flag,sakusei,size)" _
                & " VALUES ( " & Fl_NO & "," & Fl_Ver & ",@folder_no,@file_view,NEWID() ,@file_org" _
                & ",0,'" & fl_date & "'," & fl_len & ")"
            SK.Parameters.AddWithValue("@file_view", TextBox1.Text)
            SK.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため登録できません。" & vbCrLf & ex.Message, "ファイル管理")
            SK.Dispose()
            Exit Sub
        End Try
        SK.Dispose()

        ' アイテム管理情報取得（ファイル名取得）
        SK.CommandText = "SELECT * " _
            & "FROM m_file_info " _
            & " WHERE file_no = " & Fl_NO _
            & " AND   file_ver = " & Fl_Ver

        ' Reads the row back to learn the storage name that NEWID() generated in the database.
        DR = SK.ExecuteReader()
        DR.Read()
        SK.Dispose()
        Dim FTP_SaveName As String

        FTP_SaveName = DR("file_save").ToString
        DR.Close()

        ' The storage name is appended to FTP_URL without a separator, so FTP_URL must already end
        ' with one.
        Dim FTP_Req As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create(New Uri(FTP_URL & FTP_SaveName)), System.Net.FtpWebRequest)
        FTP_Req.Credentials = New System.Net.NetworkCredential(FTP_USER, FTP_PASSWORD)

        FTP_Req.Method = System.Net.WebRequestMethods.Ftp.UploadFile            ' アップロード
        ' The connection is closed after the transfer, binary mode keeps the bytes unchanged, and
        ' active mode is used instead of passive.
        FTP_Req.KeepAlive = False
        FTP_Req.UseBinary = True
        FTP_Req.UsePassive = False

        Dim fl_up As New IO.FileInfo(full_filename)
        ' len becomes the local size, so the bar shows bytes sent out of the total.
        len = fl_up.Length

        ' アップロード開始
        Dim flSize As Long = 0                      ' アップロード済みファイルサイズ
        ProgressBar1.Value = 0
        Try
            Dim stream As IO.Stream = FTP_Req.GetRequestStream
            Using srcStream As New IO.FileStream(full_filename, IO.FileMode.Open, IO.FileAccess.Read)
                ' Copies in 1024-byte blocks until Read returns 0 at end of file.
                Dim buffer(1023) As Byte
                Do
                    Dim readSize As Integer = srcStream.Read(buffer, 0, buffer.Length)
                    If readSize = 0 Then
                        Exit Do
                    End If
                    stream.Write(buffer, 0, readSize)
                    ' サイズを読み込む
                    flSize += readSize
                    ' For example, 2048 of 8192 bytes sent gives 25.
                    ProgressBar1.Value = CInt(flSize / len * 100)
                Loop
            End Using
            stream.Close()
            ProgressBar1.Value = 0

            ' Getting the response after closing the request stream completes the upload; a server
            ' rejection also lands in the Catch.
            Dim FTPRes As System.Net.FtpWebResponse = CType(FTP_Req.GetResponse(), System.Net.FtpWebResponse)
            FTPRes.Close()
        Catch ex As Exception
            ProgressBar1.Value = 0
            MessageBox.Show("次のエラーが発生したため登録できません。" & vbCrLf & ex.Message, "ファイル管理")
            '   登録したファイル情報を取り消す（実体のない行を残さない）
            SK.CommandText = "DELETE FROM m_file_info WHERE file_no = @file_no AND file_ver = @file_ver"
            SK.Parameters.AddWithValue("@file_no", Fl_NO)
            SK.Parameters.AddWithValue("@file_ver", Fl_Ver)
            SK.ExecuteNonQuery()
            SK.Dispose()
            Exit Sub
        End Try

        '   再表示
        Dim SK1 As SqlCommand
        ' Reloads the folder so the new row, or the new version with the older ones marked red,
        ' appears.
        SK1 = Cn.CreateCommand

        Dim SCOM As String
        SCOM = "SELECT file_no,file_ver,file_view,file_org,sakusei,m_file_info.del_flag,size "
        SCOM = SCOM & " FROM m_file_info "
        SCOM = SCOM & " WHERE folder_no = @folder_no"
        SK1.Parameters.AddWithValue("@folder_no", TreeView1.SelectedNode.Name)

        ' 管理者でない場合追加選択条件
        If RetKanri = "0" Then
            SCOM = SCOM & " AND m_file_info.del_flag = 0 "
        End If

        SCOM = SCOM & " ORDER BY file_no, file_ver DESC"

        SK1.CommandText = SCOM
        DR = SK1.ExecuteReader()
        SK1.Dispose()
        Dim A As Integer = 0

        Dim ver0_cnt As Integer                        '   VER 0 以外のカウント
        ver0_cnt = A
        Dim ver0_no As Long                             '   VER0 ファイルＮＯ
        ver0_no = -1
        ' アイテムクリア
        ListView1.Items.Clear()
        Do While DR.Read()
            ' ファイルNO
            ListView1.Items.Add(DR("file_no").ToString, A)

            '   バージョン
            ListView1.Items(A).SubItems.Add(DR("file_ver").ToString)
            ' ファイル表示名
            ListView1.Items(A).SubItems.Add(DR("file_view").ToString)
            ' ファイル実体名
            ListView1.Items(A).SubItems.Add(DR("file_org").ToString)
            ' 削除フラグ
            If DR("del_flag").ToString = "0" Then
                ListView1.Items(A).SubItems.Add("")
            Else
                ListView1.Items(A).SubItems.Add("削除")
            End If
            ' 作成日付
            ListView1.Items(A).SubItems.Add(DR("sakusei").ToString)
            'ファイルサイズ
            ListView1.Items(A).SubItems.Add(CLng(DR("size")).ToString("#,##0"))

            '-------------------------------------------------------
            ' ファイルＮＯ勘定
            '-------------------------------------------------------
            If ver0_no <> DR("file_no") Then
                ver0_cnt = 0
                ver0_no = DR("file_no")
            Else
                ver0_cnt = ver0_cnt + 1
            End If
            If ver0_cnt <> 0 Then
                ListView1.Items(A).ForeColor = Color.Red
            End If
            A = A + 1                                       '   VER 0 負カウント
        Loop
        DR.Close()

        ' 表示初期化
        TextBox1.Text = ""
        TextBox2.Text = ""
        CheckBox1.Checked = False

        ' ボタン属性
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False

        '   終了メッセージ
        MessageBox.Show("追加しました。", "ファイル追加")

    End Sub

    '--------------------------------------------------------------------------
    '   ファイルダウンロード処理
    '--------------------------------------------------------------------------
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim out_name As String                      ' 出力
        ' The save dialog proposes the real file name from subitem 3.
        SaveFileDialog1.FileName = ListView1.SelectedItems(0).SubItems(3).Text

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            out_name = SaveFileDialog1.FileName
            Try
                ' Uses SV_file_save from the last row selection, so the selected row and the
                ' stored name must match.
                Dim FTP_URI As New Uri(FTP_URL & SV_file_save)

                Dim FTP_Req As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create(FTP_URI), System.Net.FtpWebRequest)
                FTP_Req.Credentials = New System.Net.NetworkCredential(FTP_USER, FTP_PASSWORD)

                FTP_Req.Method = System.Net.WebRequestMethods.Ftp.DownloadFile          ' ダウンロード
                FTP_Req.KeepAlive = False
                FTP_Req.UseBinary = True
                FTP_Req.UsePassive = False
                ' Getting the response starts the transfer, and the response stream is copied in
                ' 1024-byte blocks.
                Dim FTPRes As System.Net.FtpWebResponse = CType(FTP_Req.GetResponse(), System.Net.FtpWebResponse)
                Dim strm As System.IO.Stream = FTPRes.GetResponseStream()
                Using stream As New IO.FileStream(out_name, IO.FileMode.Create, IO.FileAccess.Write)
                    Dim buffer(1023) As Byte

                    ' ダウンロード開始

                    Dim flSize As Long = 0                      ' ダウンロード済みファイルサイズ
                    ProgressBar1.Value = 0


                    Do
                        Dim readSize As Integer = strm.Read(buffer, 0, buffer.Length)
                        If readSize = 0 Then
                            Exit Do
                        End If
                        stream.Write(buffer, 0, readSize)
                        ' サイズを読み込む
                        flSize += readSize
                        ' len comes from the SIZE reply taken when the row was selected; for
                        ' example, 512 of 1024 bytes gives 50.
                        ProgressBar1.Value = CInt(flSize / len * 100)
                    Loop

                End Using
                strm.Close()
                ProgressBar1.Value = 0

                FTPRes.Close()

                '   終了メッセージ
                MessageBox.Show("ファイルがダウンロードされました。" & vbCrLf & ListView1.SelectedItems(0).SubItems(3).Text, "ファイル管理")

            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "ファイル管理")

            End Try
        End If
    End Sub

    '--------------------------------------------------------------------------
    '   ファイル更新処理
    '--------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '   データベース追加（アイテム管理）
        Dim SCMD As SqlCommand
        Dim SQL_STR As String

        '   データベース削除

        If Me.CheckBox1.Checked = False Then
            ' Only the display name and the deleted flag change; number, version, folder and
            ' stored content stay as they are.
            SQL_STR = "del_flag = 0 "
        Else
            SQL_STR = "del_flag = 1 "
        End If

        SCMD = Cn.CreateCommand
        SCMD.CommandText = _
            "UPDATE  m_file_info" _
            & " SET  file_view = @file_view" & "," & SQL_STR _
            & " WHERE file_no = @file_no" _
            & " AND   file_ver = @file_ver"
        SCMD.Parameters.AddWithValue("@file_view", TextBox1.Text)
        ' The row is keyed by file_no and file_ver from the selected list row, as in the other
        ' file handlers.
        SCMD.Parameters.AddWithValue("@file_no", ListView1.SelectedItems(0).SubItems(0).Text)
        SCMD.Parameters.AddWithValue("@file_ver", ListView1.SelectedItems(0).SubItems(1).Text)
        Try
            SCMD.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため変更できません。" & vbCrLf & ex.Message, "変更")
        End Try
        SCMD.Dispose()

        '   アイテム一覧読込
        Dim SK1 As SqlCommand
        ' Reloads the folder so that rows flagged deleted appear marked, or disappear for
        ' non-administrators.
        SK1 = Cn.CreateCommand

        Dim SCOM As String
        SCOM = "SELECT file_no,file_ver,file_view,file_org,sakusei,m_file_info.del_flag,size "
        SCOM = SCOM & " FROM m_file_info "
        SCOM = SCOM & " WHERE folder_no = @folder_no"
        SK1.Parameters.AddWithValue("@folder_no", TreeView1.SelectedNode.Name)

        '   管理者でない場合追加選択条件
        If RetKanri = "0" Then
            SCOM = SCOM & " AND m_file_info.del_flag = 0 "
        End If

        SCOM = SCOM & " ORDER BY file_no, file_ver DESC"

        SK1.CommandText = SCOM
        Dim DR As SqlDataReader = SK1.ExecuteReader()
        SK1.Dispose()
        Dim A As Integer = 0

        Dim ver0_cnt As Integer                        '   VER 0 以外のカウント
        ver0_cnt = A
        Dim ver0_no As Long                             '   VER0 ファイルＮＯ
        ver0_no = -1

        ' アイテムクリア
        ListView1.Items.Clear()
        Do While DR.Read()
            ' ファイルNO
            ListView1.Items.Add(DR("file_no").ToString, A)

            '   バージョン
            ListView1.Items(A).SubItems.Add(DR("file_ver").ToString)
            ' ファイル表示名
            ListView1.Items(A).SubItems.Add(DR("file_view").ToString)
            ' ファイル実体名
            ListView1.Items(A).SubItems.Add(DR("file_org").ToString)
            ' 削除フラグ
            If DR("del_flag").ToString = "0" Then
                ListView1.Items(A).SubItems.Add("")
            Else
                ListView1.Items(A).SubItems.Add("削除")
            End If
            ' 作成日付
            ListView1.Items(A).SubItems.Add(DR("sakusei").ToString)

            'ファイルサイズ
            ListView1.Items(A).SubItems.Add(CLng(DR("size")).ToString("#,##0"))

            '-------------------------------------------------------
            ' ファイルＮＯ勘定
            '-------------------------------------------------------
            If ver0_no <> DR("file_no") Then
                ver0_cnt = 0
                ver0_no = DR("file_no")
            Else
                ver0_cnt = ver0_cnt + 1
            End If
            If ver0_cnt <> 0 Then
                ListView1.Items(A).ForeColor = Color.Red
            End If

            A = A + 1                                       '   VER 0 負カウント
        Loop
        DR.Close()

        ' 表示初期化
        TextBox1.Text = ""
        TextBox2.Text = ""
        CheckBox1.Checked = False

        ' ボタン属性
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False

    End Sub


End Class
