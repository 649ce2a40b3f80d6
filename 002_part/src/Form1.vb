''' <summary>
''' Maintains the m_user table from one form. On load it reads a database file path from the current
''' user's registry, opens the shared connection Cn to a LocalDB instance attached to that file,
''' shows Form2 modally, and fills ListView1 with every user row ordered by user_no. Selecting a row
''' copies it into TextBox3 to TextBox7 and CheckBox1, and the stored password is passed through
''' DC_password. Button1 updates the row when its user_no exists and otherwise inserts one, storing
''' the password through EC_password with the same key string. Button2 deletes the user and its
''' tbl_group rows, and each write ends by calling ListName so the list matches the table.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Read right after Form2.ShowDialog returns. When it is False, loading stops before the list
    ''' is filled and Button1 and Button2 stay disabled. Nothing in this class sets it.
    ''' </summary>
    Public ReturnDialog As Boolean '//戻り値が「True」の時に戸維持　　　'20200518

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Clear removes the columns as well as the items, so both columns are added again. The
        ' first column's text is later used as the user_no key.
        ListView1.Clear()
        ListView1.Columns.Add("名前No", 100)                       'A
        ListView1.Columns.Add("名前", 200)                       'A

        Try
            'Registoryより接続データベースのパスを読み込み
            Dim reg As Microsoft.Win32.RegistryKey
            ' OpenSubKey returns Nothing when the key is missing, so the GetValue call then throws
            ' and the Catch below handles it.
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\ファイル管理システム：ローカル")
            DB_Cnnect = CType(reg.GetValue("SQL_FILE"), String)
            reg.Close()

            'データベースの接続                                   'ローカル
            Cn.ConnectionString = "Data Source=(LocalDB)\MSSQLLocalDB;AttachDbFilename=" + DB_Cnnect + _
                          ";Integrated Security=True;Connect Timeout=30 "

            'データベースオープン
            Cn.Open()

            'ユーザ情報入力画面の立ち上げ
            Form2.ShowDialog()          '//20200518_S

            If ReturnDialog = False Then
                Button1.Enabled = False
                Button2.Enabled = False
                Exit Sub
            End If

            Call Cljyouhou()
            Call ListName()

        Catch ex As Exception
            ' This handler covers the registry read, opening Cn, Form2 and the first list fill.
            ' Any failure there leaves both editing buttons disabled.
            MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf + ex.Message, "ファイル管理システム")
            Button1.Enabled = False
            Button2.Enabled = False
        End Try

    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        'データベースクローズ
        Cn.Close()
        ' Cn is closed only here, so every handler assumes it is still open.
        Cn.Dispose()

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        '選択された行がなければ終了
        If ListView1.SelectedItems.Count = 0 Then
            ' An empty selection also occurs for a moment when the selection moves from one row to
            ' another, so the fields are cleared before the new row loads.
            Call Cljyouhou()
            Exit Sub
        End If

        Button2.Enabled = True


        Dim key As String           'dD
        Dim cmd As SqlClient.SqlCommand         'dD
        Dim dr As SqlClient.SqlDataReader       'dD

        '選択された行の名前No取得
        key = ListView1.SelectedItems(0).SubItems(0).Text         '名前No

        cmd = Cn.CreateCommand()
        'm_user検索
        cmd.CommandText = "SELECT * FROM m_user  WHERE user_no = @user_no"
        ' The key is the first column's text, which ListName fills from user_no.
        cmd.Parameters.AddWithValue("@user_no", key)
        dr = cmd.ExecuteReader()            'SQL実行
        If dr.Read() Then
            TextBox3.Text = dr("user_no").ToString()                '名前No
            TextBox4.Text = dr("user_name").ToString()            '名前
            TextBox5.Text = dr("bikou").ToString()                  '備考
            TextBox6.Text = dr("login_name").ToString()         'ユーザ名
            ' DC_password here and EC_password in Button1 take the same key string, so a change to
            ' one must be matched in the other.
            TextBox7.Text = DC_password(dr("login_password").ToString(), "a1b2c3d4e5f6g7")  'パスワード
            ' A u_check of 0 leaves the box unchecked, and any other value checks it; for example,
            ' 1 gives a checked box.
            If dr("u_check") = 0 Then
                CheckBox1.Checked = False               '使用中状態
            Else
                CheckBox1.Checked = True                '使用中状態
            End If
        End If
        dr.Close()

        '管理者：ZZZZZZZZZZが選択された場合削除を非活性

        If TextBox3.Text = "ZZZZZZZZZZ" Then
            ' The ZZZZZZZZZZ row cannot be deleted and its number field is locked. Button1 then
            ' treats a save as an update of that row, because its reserved-number check applies
            ' only while TextBox3 is enabled.
            Button2.Enabled = False
            TextBox3.Enabled = False
        Else
            Button2.Enabled = True
            TextBox3.Enabled = True
        End If

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Call Cljyouhou()
        ' Cljyouhou does not touch TextBox3.Enabled, so it is turned back on here for a new entry.
        TextBox3.Enabled = True

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As SqlClient.SqlCommand     'dD
        Dim dr As SqlClient.SqlDataReader       'dD
        Dim updatecheck As String       'dD

        If TextBox3.Text = "" Then
            MessageBox.Show("名前NOを入力してください。", "ユーザ情報マスタメンテナンス")
            Exit Sub
        End If

        ' The reserved number is rejected only when it was typed into an enabled field, which
        ' means a new entry rather than the locked existing row.
        If TextBox3.Enabled = True And TextBox3.Text = "ZZZZZZZZZZ" Then
            MessageBox.Show("管理者用の名前NOです。他の名前NOを入力してください。", "ユーザ情報マスタメンテナンス")
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            MessageBox.Show("名前を入力してください。", "ユーザ情報マスタメンテナンス")
            Exit Sub
        End If

        If TextBox6.Text = "" Then
            MessageBox.Show("ユーザ名を入力してください。", "ユーザ情報マスタメンテナンス")
            Exit Sub
        End If

        If TextBox7.Text = "" Then
            MessageBox.Show("パスワードを入力してください。", "ユーザ情報マスタメンテナンス")
            Exit Sub
        End If


        '修正のとき
        cmd = Cn.CreateCommand()
        cmd.CommandText = "Select * FROM m_user WHERE user_no = @user_no"
        cmd.Parameters.AddWithValue("@user_no", TextBox3.Text)
        dr = cmd.ExecuteReader()    'SQL実施
        ' Whether the user_no already exists decides between update and insert. For example, if
        ' row 0001 is loaded and its name is edited, this read succeeds and the UPDATE path runs.
        If dr.Read() Then
            ' The reader is closed before Cn runs its next command.
            dr.Close()
            ' No returns at once. Cancel matches no case, so nothing is saved, but control still
            ' falls through to the list refresh at the end.
            Select Case MessageBox.Show("更新します。よろしいですか？", "ユーザ情報マスタメンテナンス", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case MsgBoxResult.Yes

                    If CheckBox1.Checked = False Then
                        ' u_check is written into the SQL text as a literal, and it can only be
                        ' one of these two fixed strings.
                        updatecheck = "u_check = 0 "
                    Else
                        updatecheck = "u_check = 1 "
                    End If

                    '更新
                    cmd.Parameters.Clear()
                    cmd.CommandText = "UPDATE  m_user " + _
                                      "SET  user_name = @user_name, " + _
                                           "bikou =     @bikou, " + _
                                           "login_name = @login_name, " + _
                                           "login_password = @login_password," + updatecheck + _
                                      " WHERE user_no = @user_no"
                    cmd.Parameters.AddWithValue("@user_name", TextBox4.Text)
                    cmd.Parameters.AddWithValue("@bikou", TextBox5.Text)
                    cmd.Parameters.AddWithValue("@login_name", TextBox6.Text)
                    cmd.Parameters.AddWithValue("@login_password", EC_password(TextBox7.Text, "a1b2c3d4e5f6g7"))
                    cmd.Parameters.AddWithValue("@user_no", TextBox3.Text)
                    'SQL実行
                    Try
                        cmd.ExecuteNonQuery()
                        MessageBox.Show("ユーザ情報が更新されました。", "ユーザ情報マスタメンテナンス")
                    Catch ex As Exception
                        MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf + ex.Message, "ユーザ情報マスタメンテナンス")
                    End Try

                Case MsgBoxResult.No
                    Exit Sub

            End Select
        Else
            ' Only a new entry is checked for a login_name that another user already has.
            dr.Close()

            cmd = Cn.CreateCommand()
            cmd.CommandText = "Select * FROM m_user WHERE login_name = @login_name"
            cmd.Parameters.AddWithValue("@login_name", TextBox6.Text)
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                dr.Close()
                MessageBox.Show("ユーザ名が既に存在しています。異なる値を入力してください。", "ユーザ情報マスタメンテナンス")
                Exit Sub

            Else
                dr.Close()
            End If

            If CheckBox1.Checked = False Then
                updatecheck = "0 "
            Else
                updatecheck = "1 "
            End If

            ' Clearing removes the @login_name parameter left from the lookup before the INSERT
            ' parameters are added.
            cmd.Parameters.Clear()
            cmd.CommandText = "INSERT INTO m_user (user_no,user_name,bikou,login_name,login_password,u_check) " + _
                           " VALUES ( @user_no," + _
                                    "@user_name," + _
                                    "@bikou, " + _
                                    "@login_name, " + _
                                    "@login_password," + updatecheck + ")"
            cmd.Parameters.AddWithValue("@user_no", TextBox3.Text)
            cmd.Parameters.AddWithValue("@user_name", TextBox4.Text)
            cmd.Parameters.AddWithValue("@bikou", TextBox5.Text)
            cmd.Parameters.AddWithValue("@login_name", TextBox6.Text)
            cmd.Parameters.AddWithValue("@login_password", EC_password(TextBox7.Text, "a1b2c3d4e5f6g7"))

            Try
                cmd.ExecuteNonQuery()
                MessageBox.Show("ユーザ情報が登録されました。", "ユーザ情報マスタメンテナンス")

            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf + ex.Message, "ユーザ情報マスタメンテナンス")
            End Try


        End If

        cmd.Dispose()
        dr.Close()

        Call ListName()

    End Sub


    Private Sub ListName()
        Dim sqlStr As String
        Dim cmd As SqlClient.SqlCommand     'dD
        Dim dr As SqlClient.SqlDataReader       'dD

        ListView1.Items.Clear()

        cmd = Cn.CreateCommand()
        sqlStr = "SELECT * FROM m_user "

        cmd.CommandText = sqlStr + " ORDER BY user_no"
        dr = cmd.ExecuteReader()            'SQL部分
        cmd.Dispose()                       'コマンド廃棄

        ' i starts at 0. It serves both as the image index and as the index of the item just
        ' added, which stays valid because the list was cleared first; for example, the third row
        ' read lands at index 2.
        Dim i As Integer        'dI
        'ListView設定
        While dr.Read()                 'SQL部分    dr
            ListView1.Items.Add(dr("user_no").ToString(), i)
            ListView1.Items(i).SubItems.Add(dr("user_name").ToString())
            i = i + 1
        End While
        dr.Close()

        Button1.Enabled = True              '登録ボタン
        ' Delete stays off after every refresh until a row is selected again.
        Button2.Enabled = False             '削除ボタン
        Button6.Enabled = True              '新規ボタン

    End Sub

    ''' <summary>
    ''' Empties every edit field and unchecks the in-use box, which leaves the form ready for a new
    ''' entry.
    ''' </summary>
    Private Sub Cljyouhou()

        TextBox3.Text = ""          '名前No
        TextBox4.Text = ""          '名前
        TextBox5.Text = ""          '備考
        TextBox6.Text = ""          '名前      ユーザ名
        TextBox7.Text = ""          '名前      パスワード
        CheckBox1.Checked = False           '名前      使用中状態

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim cmd As SqlClient.SqlCommand     'dD

        ' Only Yes continues. No and Cancel both leave without deleting.
        Select Case MessageBox.Show("削除します。よろしいですか？", "ユーザ情報マスタメンテナンス", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case MsgBoxResult.Yes

            Case Else
                Exit Sub
        End Select
        cmd = Cn.CreateCommand()
        ' The one parameter serves both DELETE statements, which run in order: m_user first, then
        ' tbl_group.
        cmd.Parameters.AddWithValue("@user_no", TextBox3.Text)
        '削除（名前No）
        cmd.CommandText = "DELETE FROM m_user WHERE user_no = @user_no"
        cmd.ExecuteNonQuery()

        '削除（名前No）
        cmd.CommandText = "DELETE FROM tbl_group WHERE user_no = @user_no"
        cmd.ExecuteNonQuery()

        cmd.Dispose()
        ' The list is reloaded first and the fields are cleared afterwards, so the deleted user's
        ' data does not stay in the edit fields.
        Call ListName()
        Call Cljyouhou()

    End Sub

End Class
