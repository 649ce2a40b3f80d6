''' <summary>
''' An item of a group combo box: shown by its name, carrying its group number in ItemCode.
''' </summary>
Public Class ComboItem
    Public ReadOnly ItemName As String
    Public ReadOnly ItemCode As String

    Public Sub New(ByVal name As String, ByVal code As String)
        ItemName = name
        ItemCode = code
    End Sub

    Public Overrides Function ToString() As String
        Return ItemName
    End Function
End Class
