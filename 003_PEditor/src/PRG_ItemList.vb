''' <summary>
''' Wraps a private, initially empty list of PRG_Init settings objects.
''' </summary>
Public Class PRG_ItemList
    Private Customers As New List(Of PRG_Init)
End Class
