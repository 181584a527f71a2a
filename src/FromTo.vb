''' <summary>
''' A free-hand destination folder: the first and last short names it holds, and how many games.
''' </summary>
Public Class FromTo
    Public FromName As String
    Public ToName As String
    Public Count As Integer
End Class
