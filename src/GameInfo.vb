''' <summary>
''' A game as Extractor.FreeHand groups it: its short name, its cleansed name and its archive.
''' </summary>
Public Class GameInfo
    Public shortName As String
    Public FullName As String
    Public Path As String
End Class
