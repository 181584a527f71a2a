Imports System.Net.Sockets

''' <summary>
''' The download dialog as frmMain opens it, against the stand-in mirror: Python's http.server
''' serving a folder on 127.0.0.1, port 80, reached through the form's default host name, which
''' /etc/hosts points at 127.0.0.1.
''' </summary>
Public Class DownloadTests

    ''' <summary>
    ''' Starts a Python HTTP server over a folder and blocks until it accepts connections, so a test
    ''' can start downloading as soon as New returns; Dispose kills the server process and waits for
    ''' it to exit.
    ''' </summary>
    Private Class Mirror
        Implements IDisposable
        Private ReadOnly m_rServer As Process

        Public Sub New(ByVal folder As String)
            m_rServer = Process.Start(New ProcessStartInfo("python3", String.Format("-m http.server 80 --bind 127.0.0.1 --directory ""{0}""", folder)) With {
                .UseShellExecute = False, .RedirectStandardError = True})
            ' Standard error is redirected and read asynchronously, which keeps the server's
            ' request log from filling the pipe and blocking it.
            m_rServer.BeginErrorReadLine()
            Dim deadline As Date = Now.AddSeconds(10)
            ' Polls every 100 ms: a refused connection is caught only while the 10-second deadline
            ' lies ahead, and after that the filter lets the SocketException leave New, so the
            ' test fails instead of waiting for ever.
            Do
                Try
                    Using client As New TcpClient("127.0.0.1", 80)
                    End Using
                    Exit Do
                Catch ex As SocketException When Now < deadline
                    Thread.Sleep(100)
                End Try
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' WaitForExit after Kill lets the process end before the next test starts its own
            ' server on the same port; the tests do not run in parallel.
            m_rServer.Kill()
            m_rServer.WaitForExit()
        End Sub
    End Class

    ''' <summary>
    ''' The mirror serves the collection's games folder as /games; z\Zaxxon.zip is missing there.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub DownloadsTheArchivesIntoTheirFolders(ByVal overwrite As Boolean)
        ' The mirror serves c.Root, so the games folder is reached as /games; Using disposes the
        ' mirror before the collection, so the server stops before its folder is deleted.
        Using c As New Collection(), mirror As New Mirror(c.Root)
            Dim archon As String = Path.Combine(c.Destination, "a1", "Archon.zip")
            Directory.CreateDirectory(Path.GetDirectoryName(archon))
            ' This Archon.zip has different contents from the served one, so the last assertions
            ' can tell whether the overwrite option replaced it or kept it.
            File.WriteAllText(archon, "already there")
            Dim log As String = Nothing
            ' The form steps run on Ui's single UI thread, and the log is copied out so that the
            ' assertions after Ui.Run can still read it once the form is disposed.
            Ui.Run(Sub()
                       Using form As New frmDownload(Collection.Data("games.mdb"), c.Destination)
                           form.Show()
                           form.rbnOverwrite.Checked = overwrite
                           form.btnStart.PerformClick()
                           ' The button reading "Start download" again is the sign that the run
                           ' has ended; pumping messages meanwhile lets the worker's progress
                           ' reach the form.
                           Ui.PumpUntil(Function() form.btnStart.Text = "Start download")
                           log = form.rtbProgress.Text
                           ' The failure is logged in red, and what follows it is not.
                           form.rtbProgress.Select(log.IndexOf("z/Zaxxon.zip"), 1)
                           Assert.Equal(Drawing.Color.Red, form.rtbProgress.SelectionColor)
                           ' Select with a length of 1 puts a single character under the
                           ' selection, so SelectionColor reports that character's colour.
                           form.rtbProgress.Select(log.LastIndexOf("Done."), 1)
                           Assert.NotEqual(Drawing.Color.Red, form.rtbProgress.SelectionColor)
                       End Using
                   End Sub)
            ' A z/Zaxxon.zip that the failed download leaves in the destination is ignored, and
            ' every other file must match the games folder's list; FilesUnder sorts both lists, so
            ' the download order does not matter.
            Assert.Equal(Collection.FilesUnder(c.Games), Collection.FilesUnder(c.Destination).Where(Function(f) f <> "z/Zaxxon.zip"))
            ' The bytes are compared so that the check needs the served file itself, not just a
            ' file with the right name.
            Assert.Equal(File.ReadAllBytes(Path.Combine(c.Games, "b1", "Bruce_Lee.zip")), File.ReadAllBytes(Path.Combine(c.Destination, "b1", "Bruce_Lee.zip")))
            ' With overwrite the existing Archon.zip must have been replaced, and without it its
            ' text must be unchanged.
            Assert.Equal(overwrite, File.ReadAllText(archon) <> "already there")
            ' The failed archive's line starts with its path and a colon, and the log still ends
            ' with "Done.", so one failure does not stop the run.
            Assert.Contains("z/Zaxxon.zip: ", log)
            Assert.EndsWith("Done.", log.TrimEnd())
        End Using
    End Sub

    <Fact>
    Public Sub RefusesASourceUrlWithoutHttp()
        Ui.Run(Sub()
                   ' No mirror is started, because the run must be refused before any request is
                   ' made.
                   Using form As New frmDownload(Collection.Data("games.mdb"), Path.GetTempPath())
                       form.Show()
                       ' An address without the http scheme, which validation has to reject.
                       form.txtURL.Text = "games.mirror.example/games"
                       ' Leaving the field validates it.
                       form.txtURL.Focus()
                       form.btnStart.Focus()
                       form.btnStart.PerformClick()
                       ' After the failed validation, Start must leave the error in place, the
                       ' button unchanged and the worker idle.
                       Assert.Equal("Invalid web address", form.ErrorProvider1.GetError(form.txtURL))
                       Assert.Equal("Start download", form.btnStart.Text)
                       Assert.False(form.BackgroundWorker1.IsBusy)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub StopCancelsBeforeTheFirstFile()
        ' No mirror runs, and the empty destination shows that the cancel came before any file was
        ' written.
        Using c As New Collection()
            Ui.Run(Sub()
                       Using form As New frmDownload(Collection.Data("games.mdb"), c.Destination)
                           form.Show()
                           ' Start, then Stop at once.
                           form.btnStart.PerformClick()
                           form.btnStart.PerformClick()
                           Ui.PumpUntil(Function() form.btnStart.Text = "Start download")
                           ' After a cancel the form must be usable again, and its log must end
                           ' with "Done." just as after a full run.
                           Assert.True(form.btnStart.Enabled)
                           Assert.Contains("User cancel", form.rtbProgress.Text)
                           Assert.EndsWith("Done.", form.rtbProgress.Text.TrimEnd())
                       End Using
                   End Sub)
            Assert.Empty(Collection.FilesUnder(c.Destination))
        End Using
    End Sub

    <Fact>
    Public Sub AFailedRunShowsTheErrorAndCanBeStartedAgain()
        Using c As New Collection()
            Ui.Run(Sub()
                       ' No database there, so the worker fails at once.
                       Using form As New frmDownload(Path.Combine(c.Root, "V.mdb"), c.Destination), timer As New Windows.Forms.Timer With {.Interval = 50}
                           Dim caption As String = Nothing
                           ' The error box is modal: the timer closes it from inside its message loop.
                           AddHandler timer.Tick, Sub()
                                                      ' Any open form other than frmDownload is taken to
                                                      ' be the error box; ToArray copies the list first,
                                                      ' because closing a form changes
                                                      ' Application.OpenForms during the loop.
                                                      For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f IsNot form).ToArray()
                                                          caption = box.Text
                                                          box.Close()
                                                      Next
                                                  End Sub
                           timer.Start()
                           form.Show()
                           form.btnStart.PerformClick()
                           ' Pumping lets the worker's failure reach the form, and the caption
                           ' that the timer records once it has closed the box ends the wait.
                           Ui.PumpUntil(Function() caption IsNot Nothing)
                           Assert.Equal("GB-2-SD", caption)
                           ' The form must be back in its idle state, with the controls a run
                           ' disables enabled again and the default cursor, so that Start can be
                           ' used again.
                           Assert.Equal("Start download", form.btnStart.Text)
                           Assert.True(form.btnStart.Enabled AndAlso form.btnClose.Enabled AndAlso form.txtURL.Enabled)
                           Assert.Equal(Cursors.Default, form.Cursor)
                       End Using
                   End Sub)
        End Using
    End Sub
End Class
