Imports Microsoft.Win32
Imports System.Data.SqlClient

Public Class Form1
    ''' <summary>
    ''' Form2 sets this during the modal login in Form1_Load. It is True only after a successful
    ''' administrator login, and False after a cancel or failed attempts.
    ''' </summary>
    Public ReturnDialog As Boolean

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sr As SqlDataReader
        Dim i As Integer

        Try
            '------------------------------------------------------------------

            Dim reg As RegistryKey = Registry.CurrentUser.OpenSubKey("software\jalmetra\ファイル管理システム：ローカル")

            ' The registry value is used as the database file path in AttachDbFilename. If the key
            ' is absent, reg is Nothing and the resulting exception lands in the Catch below.
            DB_Cnnect = reg.GetValue("SQL_FILE")
            reg.Close()
            Cn.ConnectionString = "Data Source=(LocalDB)\MSSQLLocalDB;" _
                & "AttachDbFilename=" & DB_Cnnect & ";" _
                & "Integrated Security=True;" _
                & "Connect Timeout=30 "


            ' Cn is the module-wide connection shared with Form2. It stays open for the form's
            ' lifetime and is closed in Form1_Closed.
            Cn.Open()

            ' The login runs only after Cn.Open because Form2 queries through the same connection.
            Form2.ShowDialog()
            ' After a failed or cancelled login the form stays open, but with save disabled
            ' nothing can be written.
            If ReturnDialog = False Then
                Button1.Enabled = False
                ListView1.Clear()
                Exit Sub
            End If


            Dim Cmd As SqlCommand = Cn.CreateCommand()
            Cmd.CommandText = "SELECT * FROM m_group"
            sr = Cmd.ExecuteReader
            Cmd.Dispose()

            While sr.Read
                ' Each item shows group_name and carries group_no as ItemCode. The other handlers
                ' use ItemCode as the @group_no key.
                ComboBox1.Items.Add(New ComboItem(sr("group_name").ToString, sr("group_no").ToString))
            End While

            ComboBox1.SelectedIndex = -1
            ' The connection string does not enable multiple active result sets, so each reader
            ' must be closed before the next ExecuteReader on Cn.
            sr.Close()

            'リストビューの初期化
            ListView1.Clear()
            ListView1.Columns.Add("名前No", 100)
            ListView1.Columns.Add("名前", 250)

            ListView2.Clear()
            ListView2.Columns.Add("名前No", 100)
            ListView2.Columns.Add("名前", 200)
            ListView2.Columns.Add("ユーザ名", 100)

            Dim Cmd2 As SqlCommand = Cn.CreateCommand
            Cmd2.CommandText = "SELECT * FROM m_user "
            sr = Cmd2.ExecuteReader
            Cmd2.Dispose()

            ListView2.Items.Clear()
            ListView2.BeginUpdate()
            While sr.Read
                ' The second argument is the image index. Rows are then addressed by i, which
                ' matches their position because the list was just cleared and rows are appended
                ' in order.
                ListView2.Items.Add(sr("user_no").ToString, i)
                ListView2.Items(i).SubItems.Add(sr("user_name").ToString)
                ListView2.Items(i).SubItems.Add(sr("login_name").ToString)

                i += 1
            End While

            ListView2.EndUpdate()
            ' Adding stays disabled until a group is chosen and a ListView2 row is selected.
            Button3.Enabled = False
            sr.Close()


        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, _
            "ファイル管理システム")
            Button1.Enabled = False
            ListView1.Clear()

        End Try

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim key As String = String.Empty

        ' Choosing a group reloads ListView1 with that group's members and leaves only the save
        ' button enabled.
        key = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        Button1.Enabled = True
        Button3.Enabled = False
        Button2.Enabled = False

        ListView1.Items.Clear()

        Dim sr As SqlDataReader
        Dim Cmd As SqlCommand = Cn.CreateCommand
        Cmd.CommandText = "SELECT * FROM tbl_group WHERE group_no = @group_no"
        Cmd.Parameters.AddWithValue("@group_no", key)
        sr = Cmd.ExecuteReader
        ' A group with no tbl_group rows leaves ListView1 empty. Button1 stays enabled, so members
        ' can still be added and saved.
        If sr.Read = False Then
            Cmd.Dispose()
            sr.Close()
            Exit Sub
        End If

        Cmd.Dispose()
        sr.Close()
        ' The disposed command is reused here and keeps its @group_no parameter for the join.
        Cmd.CommandText = "SELECT m_user.user_no, m_user.user_name FROM tbl_group INNER JOIN m_user ON  m_user.user_no = tbl_group.user_no " _
            & " WHERE group_no = @group_no" & " ORDER BY user_no "
        sr = Cmd.ExecuteReader
        Cmd.Dispose()
        Dim i As Integer

        Do While sr.Read

            ListView1.Items.Add(sr("user_no").ToString, i)
            ListView1.Items(i).SubItems.Add(sr("user_name").ToString)

            i += 1
        Loop

        sr.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        Dim key As String = String.Empty
        Dim user_no As String = String.Empty

        ' Button2 is enabled even when the selection is cleared; Button2_Click checks the
        ' selection count itself.
        Button2.Enabled = True
        Button3.Enabled = False

        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        key = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        user_no = ListView1.SelectedItems(0).SubItems(0).Text

        ' Removing user ZZZZZZZZZZ from group ZZZ is blocked here; ZZZ is the group Form2 requires
        ' for login.
        If key = "ZZZ" And user_no = "ZZZZZZZZZZ" Then
            Button2.Enabled = False
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If ListView2.SelectedItems.Count = 0 Then Exit Sub
        Dim no2 As String = ListView2.SelectedItems(0).SubItems(0).Text
        Dim no As String = String.Empty
        Dim i As Integer
        ' With ListView1 holding 0001 and 0002 and 0002 selected in ListView2, the loop exits at i
        ' = 1 and nothing is added.
        For i = 0 To ListView1.Items.Count - 1
            no = ListView1.Items(i).SubItems(0).Text
            If no2 = no Then Exit Sub
        Next

        Dim name As String = ListView2.SelectedItems(0).SubItems(1).Text
        ' Only the on-screen list changes; nothing reaches the database until Button1 is clicked.
        ListView1.Items.Add(no2, ListView1.Items.Count - 1)

        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(name)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim key As String = String.Empty

        key = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

        Dim Cmd As SqlCommand = Cn.CreateCommand
        ' Saving replaces the group's membership: all its rows are deleted, then one row is
        ' inserted per ListView1 item. Rows removed with Button2 therefore vanish from the table,
        ' and an empty list leaves the group with no rows.
        Cmd.CommandText = "DELETE FROM tbl_group WHERE group_no = @group_no"
        Cmd.Parameters.AddWithValue("@group_no", key)
        Cmd.ExecuteNonQuery()

        Dim no2 As String = String.Empty
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            no2 = ListView1.Items(i).SubItems(0).Text
            Cmd.CommandText = "INSERT INTO tbl_group(group_no,user_no) " & _
                "VALUES (@group_no,@user_no)"
            ' Parameters are cleared on each pass so the insert never carries duplicate names from
            ' the delete or from earlier iterations.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@group_no", key)
            Cmd.Parameters.AddWithValue("@user_no", no2)
            Cmd.ExecuteNonQuery()
        Next

        Cmd.Dispose()
        MessageBox.Show("登録しました。", "ユーザグループ登録")
        Button3.Enabled = False
        Button2.Enabled = False

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ListView1.SelectedItems(0).Remove()

    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        Cn.Close()
        Cn.Dispose()

    End Sub

    Private Sub ListView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView2.SelectedIndexChanged
        ' Adding needs a target group, so Button3 is enabled only once a group is selected.
        If ComboBox1.SelectedIndex <> -1 Then
            Button3.Enabled = True
            Button2.Enabled = False
        End If

    End Sub
End Class
