' Reads the games that have a file name from the database and copies or unzips each one into a
' folder under the destination path, with the folder layout chosen by the extraction type. NoSubs
' gives each game a folder named after it. Original keeps the subfolder from the stored file name.
' FreeHand groups games by the first letters of their names into range folders, each sized against
' a maximum file count. Extract loads the shared row table that the three modes read. Each mode
' checks the cancellation delegate and raises Progress once per game before copying it.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text.RegularExpressions
Imports Ionic.Zip
Imports System.Linq

Public Class Extractor
  Public Delegate Sub ProgressEventHandler(ByVal percentage As Integer, ByVal message As String)
  Public Event Progress As ProgressEventHandler
  Dim m_vParams As ExtractionParameters
  Dim m_rGames As System.Data.DataTable
  Dim m_dgfCancellationPending As frmMain.dgCancellationPending

  Sub New(ByVal params As ExtractionParameters, ByVal dgCancel As frmMain.dgCancellationPending)
    m_vParams = params
    m_dgfCancellationPending = dgCancel
  End Sub

  Public Sub Extract()
    Using DB As New DaoDB_ADO(m_vParams.GBdb)
      ' Only rows with a non-empty file name are loaded, sorted by name, and the connection is
      ' closed before any copying starts.
      m_rGames = DB.ExecuteQuery("Select [GA_Id], [Name], [Filename] FROM [Games] WHERE ([Filename] <> '') ORDER BY [Name];")
    End Using
    ' A missing or empty result copies nothing and raises no Progress events.
    If Not (m_rGames Is Nothing) AndAlso (m_rGames.Rows.Count > 0) Then
      Select Case m_vParams.ExtractionType
        Case ExtractionParameters.ExtractionType_Enum.NoSubs
          NoSubs()
        Case ExtractionParameters.ExtractionType_Enum.Original
          Original()
        Case ExtractionParameters.ExtractionType_Enum.FreeHand
          FreeHand()
      End Select
    End If
  End Sub

  Private Sub NoSubs()
    Dim idx As Integer
    For Each Game As System.Data.DataRow In m_rGames.Rows
      idx += 1
      If m_dgfCancellationPending.Invoke() Then
        ' The percentage is integer division on the 1-based row count: row 3 of 8 gives 300 \ 8 =
        ' 37, and the last row gives 100.
        RaiseEvent Progress(100 * idx \ m_rGames.Rows.Count, "User cancel.")
        Exit Sub
      End If
      RaiseEvent Progress(100 * idx \ m_rGames.Rows.Count, Game(1).ToString())
      CopyZIP(Path.Combine(m_vParams.GbGamesPath, Game(2).ToString()), Path.Combine(m_vParams.DestinationPath, CleanseName(Game(1).ToString())))
    Next Game
  End Sub

  Private Sub Original()
    Dim idx As Integer
    For Each Game As System.Data.DataRow In m_rGames.Rows
      idx += 1
      If m_dgfCancellationPending.Invoke() Then
        RaiseEvent Progress(100 * idx \ m_rGames.Rows.Count, "User cancel.")
        Exit Sub
      End If
      RaiseEvent Progress(100 * idx \ m_rGames.Rows.Count, Game(1).ToString())
      ' GetDirectoryName keeps the stored subfolder, so "A\Foo.zip" for game "Foo" lands in
      ' DestinationPath\A\Foo.
      CopyZIP(Path.Combine(m_vParams.GbGamesPath, Game(2).ToString()), Path.Combine(m_vParams.DestinationPath, Path.GetDirectoryName(Game(2).ToString()), CleanseName(Game(1).ToString())))
    Next Game
  End Sub

  Private Sub FreeHand()
    Dim c, n, idxTO, idx As Integer
    Dim games As New List(Of GameInfo)
    Dim shortNames As Dictionary(Of String, Integer)
    Dim name As String
    Dim destination As String
    Dim endName As String
    Dim gName As String
    Dim dirs As List(Of FromTo)
    For Each Game As System.Data.DataRow In m_rGames.Rows
      gName = CleanseName(Game(1).ToString().Trim())
      games.Add(New GameInfo With {
        .shortName = ShortName(gName, m_vParams.NumberOfLetters),
        .FullName = gName,
        .Path = Game(2).ToString()
      })
    Next Game

    ' Sorting by short name keeps equal prefixes next to each other, so the counting loop below
    ' sees each prefix as one run.
    games.Sort(Function(a As GameInfo, b As GameInfo) String.Compare(a.shortName, b.shortName))
    shortNames = New Dictionary(Of String, Integer)

    name = ""
    ' Counts consecutive games per prefix, for example AB, AB, CD gives {AB: 2, CD: 1}. A run is
    ' stored when the prefix changes, and the last run is stored after the loop.
    For idx = 0 To games.Count - 1
      If name <> games(idx).shortName Then
        If (c > 0) Then shortNames.Add(name, c)
        name = games(idx).shortName
        c = 0
      End If
      c += 1
    Next
    If (c > 0) Then shortNames.Add(name, c)

    dirs = New List(Of FromTo)
    n = 0
    destination = "" : endName = ""
    ' Consecutive prefixes share a folder while the total stays strictly below MaxFiles. With
    ' MaxFiles 5 and counts AB:2, CD:2, EF:3, the folders are AB to CD (4 games) and EF (3 games),
    ' because 4 + 3 is not below 5. A prefix that exceeds MaxFiles on its own still gets its own
    ' folder.
    For idx = 0 To shortNames.Count - 1
      If n = 0 Then
        destination = shortNames.Keys(idx)
        endName = destination
        n = shortNames.Values(idx)
      Else
        If n + shortNames.Values(idx) < m_vParams.MaxFiles Then
          n = n + shortNames.Values(idx)
          endName = shortNames.Keys(idx)
        Else
          dirs.Add(New FromTo With {.FromName = destination, .ToName = endName, .Count = n})
          destination = shortNames.Keys(idx)
          endName = destination
          n = shortNames.Values(idx)
        End If
      End If
    Next
    If n > 0 Then dirs.Add(New FromTo With {.FromName = destination, .ToName = endName, .Count = n})
    idxTO = 0
    destination = ""
    If dirs.Count > 0 Then destination = DestinationDir(dirs(0))
    c = 0
    For idx = 0 To games.Count - 1
      c += 1
      If m_dgfCancellationPending.Invoke() Then
        RaiseEvent Progress(100 * c \ m_rGames.Rows.Count, "User cancel.")
        Exit Sub
      End If
      RaiseEvent Progress(100 * c \ m_rGames.Rows.Count, games(idx).FullName)

      ' Games and ranges follow the same sorted order, so a short name that sorts after the
      ' current range's last prefix means the next range has begun.
      If String.Compare(games(idx).shortName, dirs(idxTO).ToName) = 1 Then
        idxTO += 1
        destination = DestinationDir(dirs(idxTO))
      End If

      ' FullName was already cleansed when the list was built.
      CopyZIP(Path.Combine(m_vParams.GbGamesPath, games(idx).Path), Path.Combine(m_vParams.DestinationPath, destination, games(idx).FullName))
    Next

  End Sub
  Private Function DestinationDir(ByVal dirs As FromTo) As String

    ' A range holding one prefix is named after that prefix, otherwise it is named like "AB - CD".
    If dirs.FromName = dirs.ToName Then Return dirs.FromName
    Return String.Format("{0} - {1}", dirs.FromName, dirs.ToName)
  End Function
  Public Shared Function ShortName(ByVal name As String, ByVal numberOfLetters As Integer) As String
    ' With 2 letters, "a b" becomes "A " after Substring, then "A" after trimming and
    ' upper-casing.
    Return name.Substring(0, Math.Min(numberOfLetters, name.Length)).Trim.ToUpperInvariant()
  End Function
  Public Shared Function CleanseName(ByVal name As String) As String
    ' Replaces backslash, slash, colon, asterisk, question mark, double quote, angle brackets,
    ' pipe and apostrophe with underscores.
    Return Regex.Replace(name, "[\\/:\*\?""<>\|']", "_")
  End Function

  Private Sub CopyZIP(ByVal zipPath As String, ByVal destination As String)
    ' A missing source file is skipped without any message.
    If Not File.Exists(zipPath) Then Exit Sub
    If Not Directory.Exists(destination) Then Directory.CreateDirectory(destination)
    If ZipFile.IsZipFile(zipPath) Then
      Using zip As ZipFile = ZipFile.Read(zipPath)
        zip.ExtractExistingFile = ExtractExistingFileAction.DoNotOverwrite
        For Each f As ZipEntry In zip
          ' Entries ending in .nfo are skipped, and a ZipException on one entry does not stop the
          ' remaining entries.
          If Path.GetExtension(f.FileName).ToLower() <> ".nfo" Then
            Try
              f.Extract(destination)
            Catch ex As ZipException
            End Try
          End If
        Next
      End Using
    Else
      ' Non-zip files are copied whole; one already on the card is kept, as zip entries are.
      Dim target As String = Path.Combine(destination, Path.GetFileName(zipPath))
      If Not File.Exists(target) Then File.Copy(zipPath, target)
    End If
  End Sub
End Class
