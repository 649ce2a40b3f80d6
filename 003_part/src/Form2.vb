' Checks an administrator login against m_user joined with tbl_group and passes the outcome back
' through Form1.ReturnDialog, which Form1_Load reads after ShowDialog returns. Hiding the form
' ends the modal dialog, and each path that hides it has already set ReturnDialog.
Imports System.Data.SqlClient

Public Class Form2
    ''' <summary>
    ''' Counts failed login attempts since load; the third failure closes the dialog.
    ''' </summary>
    Private login_sw As Integer
    '****************************************************
    ' キャンセル
    '****************************************************
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.ReturnDialog = False
        Me.Hide()
    End Sub


    '****************************************************
    ' ログイン
    '****************************************************
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim strSql As String
        Dim cmd As SqlCommand
        Dim result As SqlDataReader

        strSql = "Select * FROM m_user "
        strSql = strSql & " INNER JOIN tbl_group ON m_user.user_no = tbl_group.user_no "
        ' Only users with u_check = 0 who belong to group ZZZ can match, and both the name and the
        ' password must match.
        strSql = strSql & " WHERE u_check = 0 AND group_no = 'ZZZ' "
        strSql = strSql & " AND login_name = @login_name "
        strSql = strSql & " AND login_password = @login_password "

        cmd = Cn.CreateCommand
        cmd.CommandText = strSql
        cmd.Parameters.AddWithValue("@login_name", TextBox1.Text)
        ' The typed password goes through EC_password with the same key Form1 gives DC_password,
        ' so login_password is compared in that encoded form.
        cmd.Parameters.AddWithValue("@login_password", EC_password(TextBox2.Text, "a1b2c3d4e5f6g7"))
        result = cmd.ExecuteReader
        cmd.Dispose()
        If Not result.Read Then
            result.Close()
            Form1.ReturnDialog = False
            MessageBox.Show("管理者ユーザでは、ありません。" & vbCrLf _
                 & "ユーザ名・パスワードが違います。", "ログイン認証")
            login_sw = login_sw + 1
            ' After the first and second failures the form stays open for another try. The third
            ' failure makes login_sw 3 and hides the form with ReturnDialog still False.
            If login_sw = 3 Then
                Form1.ReturnDialog = False
                Me.Hide()
            End If
        Else
            Form1.ReturnDialog = True
            result.Close()
            Me.Hide()
        End If
    End Sub

    '****************************************************
    ' ロード
    '****************************************************
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = ""
        TextBox2.Text = ""
        login_sw = 0

        ' Each showing starts as a failed login until Button1_Click succeeds, so closing the
        ' dialog any other way counts as a failure.
        Form1.ReturnDialog = False
    End Sub

End Class
