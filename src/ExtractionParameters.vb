''' <summary>
''' What frmMain hands to the extraction worker: the database, the games folder, the destination
''' and the folder layout.
''' </summary>
Public Structure ExtractionParameters
    Public Enum ExtractionType_Enum
        NoSubs
        Original
        FreeHand
    End Enum

    Public GBdb As String
    Public GbGamesPath As String
    Public DestinationPath As String
    Public ExtractionType As ExtractionType_Enum
    ' Used by FreeHand only.
    Public NumberOfLetters As Integer
    Public MaxFiles As Integer
End Structure
