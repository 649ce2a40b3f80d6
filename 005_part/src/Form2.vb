Imports System.Data.SqlClient
Imports System.Security.Cryptography
Public Class Form2
    ''' <summary>
    ''' Counts failed login attempts since Form2_Load reset it.
    ''' </summary>
    Dim login_sw As Integer
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.ReturnDialog = False
        Me.Hide()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim sr As SqlDataReader
        ' Only users with u_check = 0 in group ZZZ can log in. The password is compared in
        ' encrypted Base64 form, which works because EC_password returns the same output for the
        ' same input.
        Dim strSql As String = "Select * FROM m_user "
        strSql = strSql & " INNER JOIN tbl_group ON m_user.user_no = tbl_group.user_no "
        strSql = strSql & " WHERE u_check = 0 AND group_no = 'ZZZ' "
        strSql = strSql & " AND login_name = @login_name "

        strSql = strSql & " AND login_password = @login_password "


        Dim Cmd As SqlCommand = Cn.CreateCommand
        Cmd.CommandText = strSql
        Cmd.Parameters.AddWithValue("@login_name", TextBox1.Text)
        Cmd.Parameters.AddWithValue("@login_password", EC_password(TextBox2.Text, "a1b2c3d4e5f6g7"))
        sr = Cmd.ExecuteReader

        Cmd.Dispose()
        If sr.Read = False Then
            sr.Close()
            Form1.ReturnDialog = False
            MessageBox.Show("管理者ユーザでは、ありません。" & vbCrLf & _
                            "ユーザ名・パスワードが違います。", "ログイン認証")
            login_sw = login_sw + 1
            ' The third failure hides the dialog with ReturnDialog False, ending ShowDialog in
            ' Form1_Load.
            If login_sw = 3 Then
                Form1.ReturnDialog = False
                Me.Hide()
            End If
        Else
            Form1.ReturnDialog = True
            sr.Close()
            ' Hiding ends the modal ShowDialog call in Form1_Load, which then reads ReturnDialog.
            Me.Hide()
        End If

    End Sub

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = ""
        TextBox2.Text = ""
        login_sw = 0
        ' Closing the window without using a button leaves this False, so Form1 treats it as a
        ' failed login.
        Form1.ReturnDialog = False
    End Sub
End Class
