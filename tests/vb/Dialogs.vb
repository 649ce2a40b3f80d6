Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that a program opens (login, message boxes, file dialogs), one
''' answer each in turn, from a WinForms timer. Texts holds the text of each message box.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private WithEvents Timer1 As New Timer With {.Interval = 30}
    Private last As Form
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(ParamArray steps() As Action(Of Form))
        For Each s In steps
            answers.Enqueue(s)
        Next
        Timer1.Start()
    End Sub

    Public ReadOnly Property Left As Integer
        Get
            Return answers.Count
        End Get
    End Property

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If answers.Count = 0 Then Return
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then top = f
        Next
        If top Is Nothing OrElse top Is last Then Return
        last = top
        Dim hidden As EventHandler = Nothing
        hidden = Sub()
                     If Not top.Visible AndAlso last Is top Then last = Nothing
                     RemoveHandler top.VisibleChanged, hidden
                 End Sub
        AddHandler top.VisibleChanged, hidden
        Dim answer = answers.Dequeue()
        Timer1.Stop()
        top.BeginInvoke(Sub()
                            Timer1.Start()
                            answer(top)
                        End Sub)
    End Sub

    ''' <summary>Closes a message box (or any dialog) with the given result.</summary>
    Public Function Answer(result As DialogResult) As Action(Of Form)
        Return Sub(f)
                   Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                   If text IsNot Nothing Then Texts.Add(CStr(text.GetValue(f)))
                   f.DialogResult = result
               End Sub
    End Function

    Public Function Ok() As Action(Of Form)
        Return Answer(DialogResult.OK)
    End Function

    ''' <summary>Types a login name and password into a login form and presses its Button1.</summary>
    Public Shared Function Login(name As String, password As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls("TextBox1").Text = name
                   f.Controls("TextBox2").Text = password
                   CType(f.Controls("Button1"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Presses a button of the form (for example the login form's cancel).</summary>
    Public Shared Function Press(button As String) As Action(Of Form)
        Return Sub(f) CType(f.Controls(button), Button).PerformClick()
    End Function

    ''' <summary>Types a path into the file name box of the main form's file dialog and opens it, as a user does.</summary>
    Public Shared Function Choose(dialog As String, path As String) As Action(Of Form)
        Return Sub(f)
                   Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                   Dim main = Application.OpenForms.Cast(Of Form).First(Function(m) m.GetType().GetProperty(dialog, flags) IsNot Nothing)
                   Dim fd = main.GetType().GetProperty(dialog, flags).GetValue(main)
                   Dim part = Function(name As String) CType(GetType(FileDialog).GetField(name, flags).GetValue(fd), Control)
                   part("fileNameComboBox").Text = path
                   CType(part("openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer1.Stop()
    End Sub
End Class
