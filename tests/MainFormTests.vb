''' <summary>
''' The database jobs of frmMain, run through the form: finding the collection on start, refusing a
''' wrong database, the free-hand figures and extraction in each layout.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Installs the collection with the given database and runs the steps on a new frmMain whose
    ''' destination is set; the steps show it.
    ''' </summary>
    Private Shared Sub WithMainForm(ByVal database As String, ByVal steps As Action(Of frmMain, Collection))
        ' Each call gets a new temporary collection and new registry keys, and Dispose removes
        ' them even when a step throws.
        Using c As New Collection()
            c.Install(database)
            ' The form is created, used and disposed on Ui's thread, and a failed assertion inside
            ' is rethrown by Ui.Run after the form is gone.
            Ui.Run(Sub()
                       Using form As New frmMain()
                           ' The destination is set before any step shows the form.
                           form.txtDestination.Text = c.Destination
                           steps(form, c)
                       End Using
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub FindsTheInstalledCollectionOnStart()
        WithMainForm("games.mdb", Sub(form, c)
                                      form.Show()
                                      ' The expected values are what Install wrote: the database
                                      ' at Root\V\V.mdb and the games folder listed in Paths.ini.
                                      Assert.Equal(Path.Combine(c.Root, "V", "V.mdb"), form.txtMDB.Text)
                                      Assert.Equal(c.Games, form.txtGamesPath.Text)
                                      Assert.True(form.btnDownload.Enabled)
                                  End Sub)
    End Sub

    <Theory>
    <InlineData("nogames.mdb", True)>
    <InlineData("empty.mdb", False)>
    Public Sub RefusesADatabaseWithoutGames(ByVal database As String, ByVal showsError As Boolean)
        WithMainForm(database, Sub(form, c)
                                   ' A marker text set before Show lets the test prove that a
                                   ' refused database never replaces what the field held.
                                   form.txtMDB.Text = "before.mdb"
                                   form.Show()
                                   ' nogames.mdb is refused with an error on the database field
                                   ' and empty.mdb without one; in both cases Start and Download
                                   ' stay disabled.
                                   Assert.Equal(showsError, form.ErrorProvider1.GetError(form.txtMDB).Length > 0)
                                   Assert.Equal("before.mdb", form.txtMDB.Text)
                                   Assert.False(form.btnStart.Enabled)
                                   Assert.False(form.btnDownload.Enabled)
                               End Sub)
    End Sub

    <Fact>
    Public Sub FreeHandShowsTheLargestGroupOfGamesThatShareTheirFirstLetters()
        WithMainForm("games.mdb", Sub(form, c)
                                      form.Show()
                                      ' ARChon, ARChon II: Adept share three letters.
                                      form.rdbFreeHand.Checked = True
                                      Assert.Equal("2", form.txtBiggest.Text)
                                      ' nudMin is moved to match the size of the largest group
                                      ' each time that size is computed.
                                      Assert.Equal(2D, form.nudMin.Value)
                                      ' ARchon, ARchon II: Adept and ARkanoid share two.
                                      form.nudLetters.Value = 2
                                      Assert.Equal("3", form.txtBiggest.Text)
                                      Assert.Equal(3D, form.nudMin.Value)
                                      ' Another database, taken as Browse takes it: GAuntlet, GAuntlet II, GAuntlet III
                                      ' and GAlaxian share two letters.
                                      form.rbnNoSubs.Checked = True
                                      ' ValidateMdb is private, so reflection calls it with a path
                                      ' as Browse would; choosing the no-subfolder layout first
                                      ' means that checking Free hand again makes a new count
                                      ' against gauntlet.mdb.
                                      GetType(frmMain).GetMethod("ValidateMdb", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                          Invoke(form, {Collection.Data("gauntlet.mdb")})
                                      form.rdbFreeHand.Checked = True
                                      Assert.Equal("4", form.txtBiggest.Text)
                                  End Sub)
    End Sub

    ''' <summary>
    ''' Every layout leaves out the .nfo entries and the missing Zaxxon, and copies Elite.d64 whole.
    ''' </summary>
    <Theory>
    <InlineData("rbnNoSubs", "Archon II_ Adept/Archon_II.prg|Archon/Archon.prg|Arkanoid/Arkanoid.prg|Boulder Dash/Boulder_Dash.prg|Bruce Lee/Bruce_Lee.prg|Elite/Elite.d64|Who Dares Wins_/Who_Dares_Wins.prg|_Allo _Allo!/Allo_Allo.prg")>
    <InlineData("rbnOriginal", "0/_Allo _Allo!/Allo_Allo.prg|a1/Archon II_ Adept/Archon_II.prg|a1/Archon/Archon.prg|a2/Arkanoid/Arkanoid.prg|b1/Boulder Dash/Boulder_Dash.prg|b1/Bruce Lee/Bruce_Lee.prg|e/Elite/Elite.d64|w/Who Dares Wins_/Who_Dares_Wins.prg")>
    <InlineData("rdbFreeHand", "ARC/Archon II_ Adept/Archon_II.prg|ARC/Archon/Archon.prg|ARK - BOU/Arkanoid/Arkanoid.prg|ARK - BOU/Boulder Dash/Boulder_Dash.prg|BRU - ELI/Bruce Lee/Bruce_Lee.prg|BRU - ELI/Elite/Elite.d64|WHO - ZAX/Who Dares Wins_/Who_Dares_Wins.prg|_AL/_Allo _Allo!/Allo_Allo.prg")>
    Public Sub ExtractsTheCollectionInEachLayout(ByVal layout As String, ByVal expected As String)
        WithMainForm("games.mdb", Sub(form, c)
                                      form.Show()
                                      ' The layout argument is a radio button's name, looked up in
                                      ' the destination options group, so each data row selects
                                      ' one layout.
                                      DirectCast(form.gbxDestinationOptions.Controls(layout), RadioButton).Checked = True
                                      ' Three letters; groups grow while they hold fewer than three games.
                                      form.nudMin.Value = 3
                                      ' Start returns at once with the button reading &Stop while
                                      ' the extraction goes on in the background, and pumping
                                      ' until the original label returns waits for it to end.
                                      form.btnStart.PerformClick()
                                      Assert.Equal("&Stop", form.btnStart.Text)
                                      Ui.PumpUntil(Function() form.btnStart.Text = "&Start Extraction")
                                      ' FilesUnder's ordinal sort decides the expected order: in
                                      ' the no-subfolder layout "Archon II_ Adept/" comes before
                                      ' "Archon/" because a space sorts before a slash, and
                                      ' "_Allo" comes after "Who" because "_" follows the
                                      ' capitals.
                                      Assert.Equal(expected.Split("|"c), Collection.FilesUnder(c.Destination))
                                  End Sub)
    End Sub

    <Fact>
    Public Sub StopsBeforeExtractingAnything()
        Using c As New Collection()
            Dim params As New ExtractionParameters With {.GBdb = Collection.Data("games.mdb"), .GbGamesPath = c.Games,
                .DestinationPath = c.Destination, .ExtractionType = ExtractionParameters.ExtractionType_Enum.NoSubs}
            ' With no form involved, a cancel check that always answers True must end the run with
            ' a single "User cancel." message and no files.
            Dim extractor As New Extractor(params, Function() True)
            Dim messages As New List(Of String)
            AddHandler extractor.Progress, Sub(percentage, message) messages.Add(message)
            extractor.Extract()
            Assert.Equal({"User cancel."}, messages)
            Assert.Empty(Collection.FilesUnder(c.Destination))
        End Using
    End Sub

    <Fact>
    Public Sub ExtractingAgainKeepsWhatIsOnTheCardAndAddsWhatIsMissing()
        Using c As New Collection()
            Dim params As New ExtractionParameters With {.GBdb = Collection.Data("games.mdb"), .GbGamesPath = c.Games,
                .DestinationPath = c.Destination, .ExtractionType = ExtractionParameters.ExtractionType_Enum.NoSubs}
            ' A first run without cancelling gives the reference list of files.
            Call New Extractor(params, Function() False).Extract()
            Dim extracted As String() = Collection.FilesUnder(c.Destination)
            ' Who Dares Wins sorts after Elite.d64, the game that is not a zip.
            Directory.Delete(Path.Combine(c.Destination, "Who Dares Wins_"), True)
            ' Archon.prg is changed so that a second run which rewrote existing files would be
            ' caught.
            File.WriteAllText(Path.Combine(c.Destination, "Archon", "Archon.prg"), "changed")
            ' The second run must bring back the deleted Who Dares Wins folder and leave the
            ' changed Archon.prg and Elite.d64 as they are.
            Call New Extractor(params, Function() False).Extract()
            Assert.Equal(extracted, Collection.FilesUnder(c.Destination))
            Assert.Equal("changed", File.ReadAllText(Path.Combine(c.Destination, "Archon", "Archon.prg")))
            Assert.Equal("disk", File.ReadAllText(Path.Combine(c.Destination, "Elite", "Elite.d64")))
        End Using
    End Sub
End Class
