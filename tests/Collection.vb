Imports Ionic.Zip
Imports Microsoft.Win32

''' <summary>
''' The archives of data/games.mdb in a temporary folder: each zip holds a .nfo entry besides the
''' game, z\Zaxxon.zip is missing and e\Elite.d64 is not a zip. Install makes it look like an
''' installed GameBase 64 to frmMain; Dispose removes the folder and the registry keys.
''' </summary>
Public Class Collection
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "gb2sd-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Games As String = Path.Combine(Root, "games")
    Public ReadOnly Destination As String = Path.Combine(Root, "sd")

    Public Sub New()
        For Each archive As String In {"a1/Archon", "a1/Archon_II", "a2/Arkanoid", "b1/Boulder_Dash", "b1/Bruce_Lee", "w/Who_Dares_Wins", "0/Allo_Allo"}
            Directory.CreateDirectory(Path.Combine(Games, Path.GetDirectoryName(archive)))
            Using zip As New ZipFile()
                zip.AddEntry(Path.GetFileName(archive) & ".prg", "game")
                zip.AddEntry(Path.GetFileName(archive) & ".nfo", "info")
                zip.Save(Path.Combine(Games, archive & ".zip"))
            End Using
        Next
        Directory.CreateDirectory(Path.Combine(Games, "e"))
        File.WriteAllText(Path.Combine(Games, "e", "Elite.d64"), "disk")
    End Sub

    Public Shared Function Data(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function

    ''' <summary>Root\V\V.mdb, Root\V\Paths.ini and the registry keys that point at them.</summary>
    Public Sub Install(ByVal database As String)
        Dim version As String = Path.Combine(Root, "V")
        Directory.CreateDirectory(version)
        File.Copy(Data(database), Path.Combine(version, "V.mdb"))
        File.WriteAllText(Path.Combine(version, "Paths.ini"), "[Options]" & vbCrLf & "[Games]" & vbCrLf & "1=" & Games & vbCrLf)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\GB64\GameBase\Startup")
            key.SetValue("GameBase", "V")
        End Using
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\GB64\GameBase\GameBase\V\BrowsePaths")
            key.SetValue("", Root)
        End Using
    End Sub

    ''' <summary>The files under a folder, relative to it, with forward slashes, sorted.</summary>
    Public Shared Function FilesUnder(ByVal folder As String) As String()
        If Not Directory.Exists(folder) Then Return {}
        Return Directory.GetFiles(folder, "*", SearchOption.AllDirectories).
            Select(Function(f) f.Substring(folder.Length + 1).Replace("\"c, "/"c)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree("Software\GB64", False)
        Directory.Delete(Root, True)
    End Sub
End Class
