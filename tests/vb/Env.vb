Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' A fresh database made from database/schema.sql with an administrator, the registry values the
''' programs read, and the programs' own forms.
''' </summary>
Public Module Env
    Public Const Key As String = "software\jalmetra\ファイル管理システム：ローカル"
    Public Const FtpKey As String = Key & "：FTP"
    Public Const FtpUrl As String = "ftp://127.0.0.1:2121/files/"

    ''' <summary>Makes a database with the administrator admin (password "kanri") in group ZZZ.</summary>
    Public Function NewDatabase() As String
        Dim db = Path.Combine(Path.GetTempPath(), "kanri-" & Guid.NewGuid().ToString("N") & ".mdf")
        File.WriteAllBytes(db, New Byte() {})
        Dim root = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        Exec(db, File.ReadAllText(Path.Combine(root, "..", "..", "..", "database", "schema.sql")))
        Exec(db, "INSERT INTO m_user VALUES ('ZZZZZZZZZZ', '管理者', '管理者', 'admin', @p, 0)", Encrypt("kanri"))
        Exec(db, "INSERT INTO m_group VALUES ('ZZZ', '管理者')")
        Exec(db, "INSERT INTO tbl_group VALUES ('ZZZ', 'ZZZZZZZZZZ')")
        ' Keys are closed (and so saved) here: Mono saves a key left open on a timer, and one that
        ' fires while the process ends races the finalizer's save of the same file and ends the run.
        Using k = Registry.CurrentUser.CreateSubKey(Key)
            k.SetValue("SQL_FILE", db)
        End Using
        Using k = Registry.CurrentUser.CreateSubKey(FtpKey)
            k.SetValue("SQL_FILE", db)
            k.SetValue("FTP_URL", FtpUrl)
            k.SetValue("FTP_USER", "anonymous")
            k.SetValue("FTP_PASSWORD", Encrypt("ftp"))
        End Using
        Return db
    End Function

    ''' <summary>Runs SQL with the values as @p, @p1, @p2, ...</summary>
    Public Sub Exec(db As String, sql As String, ParamArray values() As Object)
        Dim cn As New SqlConnection With {.ConnectionString = "AttachDbFilename=" & db}
        cn.Open()
        Dim cmd = cn.CreateCommand()
        cmd.CommandText = sql
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & If(i = 0, "", i.ToString()), values(i))
        Next
        cmd.ExecuteNonQuery()
        cn.Close()
    End Sub

    ''' <summary>The rows of a query, each as its columns joined by "|".</summary>
    Public Function Rows(db As String, sql As String, ParamArray columns() As String) As List(Of String)
        Dim cn As New SqlConnection With {.ConnectionString = "AttachDbFilename=" & db}
        cn.Open()
        Dim cmd = cn.CreateCommand()
        cmd.CommandText = sql
        Dim dr = cmd.ExecuteReader()
        Dim list As New List(Of String)
        While dr.Read()
            list.Add(String.Join("|", columns.Select(Function(c) dr(c).ToString())))
        End While
        dr.Close()
        cn.Close()
        Return list
    End Function

    ''' <summary>A password in the form the programs store (EC_password with their key).</summary>
    Public Function Encrypt(plain As String) As String
        Dim m = GetType(ファイル管理.ComboItem).Assembly.GetType("ファイル管理.Module1")
        Return CStr(m.GetMethod("EC_password").Invoke(Nothing, {plain, "a1b2c3d4e5f6g7"}))
    End Function

    ''' <summary>The My.Forms of the program that holds T: its forms' default instances.</summary>
    Private Function MyForms(Of T As Form)() As Object
        Dim my = GetType(T).Assembly.GetType(GetType(T).Namespace & ".My.MyProject")
        Return my.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>The default instance of a program's Form1, which its start shows.</summary>
    Public Function MainForm(Of T As Form)() As T
        Dim forms = MyForms(Of T)()
        Return CType(forms.GetType().GetProperty("Form1").GetValue(forms), T)
    End Function

    ''' <summary>Runs a program's entry point; check gets Form1 once it is shown, then it closes.</summary>
    Public Sub RunProgram(Of T As Form)(check As Action(Of T), ParamArray steps() As Action(Of Form))
        Dim f = MainForm(Of T)()
        Dim failure As Exception = Nothing
        AddHandler f.Shown, Sub() f.BeginInvoke(Sub()
                                                    Try
                                                        check(f)
                                                    Catch ex As Exception
                                                        failure = ex
                                                    End Try
                                                    f.Close()
                                                End Sub)
        Using d As New Dialogs(steps)
            GetType(T).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
            ' The hidden login dialog is disposed here rather than by its finalizer at exit.
            Dim forms = MyForms(Of T)()
            For Each hidden In forms.GetType().GetFields().Select(Function(m) TryCast(m.GetValue(forms), Form)).Where(Function(m) m IsNot Nothing)
                hidden.Dispose()
            Next
            If failure IsNot Nothing Then Throw failure
            Assert.Equal(0, d.Left)
        End Using
    End Sub

    ''' <summary>Runs a program's entry point after logging in as the administrator admin.</summary>
    Public Sub RunAsAdministrator(Of T As Form)(check As Action(Of T), ParamArray steps() As Action(Of Form))
        RunProgram(check, {Dialogs.Login("admin", "kanri")}.Concat(steps).ToArray())
    End Sub

    ''' <summary>A control of a form, found by name.</summary>
    Public Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function
End Module
