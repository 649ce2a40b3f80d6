''' <summary>
''' Login dialog that checks the typed name and password against m_user and reports the result
''' through fields on Form1. Button1 runs two parameterized queries on the shared connection Cn,
''' which must already be open. The first query matches an active row (u_check = 0) and sets
''' ReturnDialog and StrNo. The second joins tbl_group and sets RetKanri to "1" only for group
''' 'ZZZ'. Load clears the boxes, the failure count and ReturnDialog, and Button2 cancels with
''' ReturnDialog False.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Failed attempts since Load; the third failure hides the dialog with ReturnDialog still
    ''' False.
    ''' </summary>
    Dim login_sw As Integer

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.ReturnDialog = False
        Me.Hide()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SQL As String
        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        SQL = "Select * FROM m_user "
        SQL = SQL & " WHERE u_check = 0 "
        SQL = SQL & " AND login_name = @login_name "
        SQL = SQL & " AND login_password = @login_password "

        cmd = Cn.CreateCommand()
        cmd.CommandText = SQL
        cmd.Parameters.AddWithValue("@login_name", TextBox1.Text)
        ' The password is compared in encrypted form, so the stored value must be what EC_password
        ' returns for this same passphrase.
        cmd.Parameters.AddWithValue("@login_password", EC_password(TextBox2.Text, "a1b2c3d4e5f6g7"))
        dr = cmd.ExecuteReader()
        cmd.Dispose()

        If dr.Read() = False Then
            Form1.StrNo = ""
            dr.Close()
            Form1.ReturnDialog = False
            MessageBox.Show("ユーザ名・パスワードが違います。", "ログイン認証")

            login_sw = login_sw + 1
            If login_sw = 3 Then
                Form1.ReturnDialog = False
                Me.Hide()
            End If

        Else
            Form1.ReturnDialog = True
            Form1.StrNo = dr("user_no").ToString
            dr.Close()

        End If


        ' Runs whatever the first query found, so RetKanri is also set after a failed login.
        SQL = "Select * FROM m_user "
        SQL = SQL & " INNER JOIN tbl_group ON m_user.user_no = tbl_group.user_no "
        SQL = SQL & " WHERE u_check = 0 AND group_no = 'ZZZ' "
        SQL = SQL & " AND login_name = @login_name "
        SQL = SQL & " AND login_password = @login_password "

        cmd = Cn.CreateCommand()
        cmd.CommandText = SQL
        cmd.Parameters.AddWithValue("@login_name", TextBox1.Text)
        cmd.Parameters.AddWithValue("@login_password", EC_password(TextBox2.Text, "a1b2c3d4e5f6g7"))
        dr = cmd.ExecuteReader()
        cmd.Dispose()

        If dr.Read() = False Then
            Form1.RetKanri = "0"
            dr.Close()
        Else
            Form1.RetKanri = "1"
            dr.Close()
        End If

        If Form1.ReturnDialog = True Then
            Me.Hide()
            Exit Sub
        End If

    End Sub

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = ""
        TextBox2.Text = ""

        login_sw = 0
        Form1.ReturnDialog = False
    End Sub
End Class
