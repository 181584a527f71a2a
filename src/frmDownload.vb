' Downloads every game file listed in a database's Games table from a web address into a local
' folder tree, running the transfer on a background worker while the form shows progress and a
' log. Start copies the address, target folder and overwrite choice into fields, disables the
' controls and starts the worker with the database name. The worker reports percentages,
' downloaded paths and per-file errors, and the progress handler writes them to the log on the
' form's thread. During a run the Start button becomes Stop, and the completion handler restores
' the controls whether the run finished, was cancelled or failed.
Imports System.Net
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Public Class frmDownload

    Private WithEvents m_rDB As DaoDB_ADO
    Private m_sDbName As String
    Private Const STOP_BTN_TEXT As String = "Stop"
    Private m_iRowCount As Integer
    ' Copied from the controls when a run starts, because the worker must not read controls.
    Private m_sSourceUrl As String
    Private m_sGamesPath As String
    Private m_bOverwrite As Boolean

    ''' <summary>
    ''' Decides when a progress report is worth sending: Increment flags about every one percent of
    ''' the total and also the final item. For 250 items the step is 250 \ 100 = 2, so every second
    ''' item flags; for 50 items the step is 1, so each item flags.
    ''' </summary>
    Private Class ProgressCounter

        Private m_iTotal As Integer
        Private m_iCount As Integer
        ''' <summary>
        ''' Items per one-percent step, never below 1, so the Mod in Increment cannot divide by
        ''' zero, even when the total is 0.
        ''' </summary>
        Private m_iOnePerc As Integer
        Private m_bNewPerc As Boolean

        Public Sub New(ByVal total As Integer)
            m_iTotal = total
            m_iCount = 0
            If total > 100 Then
                m_iOnePerc = total \ 100
            Else
                m_iOnePerc = 1
            End If
        End Sub

        Public Sub Increment()
            m_iCount += 1
            If m_iCount Mod m_iOnePerc = 0 OrElse m_iCount = m_iTotal Then
                m_bNewPerc = True
            Else
                m_bNewPerc = False
            End If
        End Sub

        Public ReadOnly Property NewPercentage() As Boolean
            Get
                Return m_bNewPerc
            End Get
        End Property

        ''' <summary>
        ''' Multiplies before the integer division so precision is kept: item 125 of 250 gives 100 *
        ''' 125 \ 250 = 50. A zero total or the last item reports 100.
        ''' </summary>
        Public Function ProgressPercentage() As Integer
            If m_iTotal = 0 OrElse m_iCount = m_iTotal Then Return 100
            Return 100 * m_iCount \ m_iTotal
        End Function

    End Class

    ''' <summary>
    ''' Sent as the progress user state from the worker to the form's thread, where it becomes a red
    ''' log line.
    ''' </summary>
    Private Structure DownloadError
        Friend fileName As String
        Friend ex As Exception
    End Structure

    ''' <summary>
    ''' gbDb is kept and handed to the worker as its argument when a run starts; destinationPath
    ''' only seeds the text box, which the user may still change.
    ''' </summary>
    Public Sub New(ByVal gbDb As String, _
                   ByVal destinationPath As String)

        InitializeComponent()

        ' Save variables.
        m_sDbName = gbDb
        txtGamesPath.Text = destinationPath
        ErrorProvider1.ContainerControl = Me
    End Sub

    Private Sub frmDownload_Load(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles MyBase.Load
        Try

            Me.Icon = Resources.GetIcon("Logo.ico")

        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub

    Private Sub btnBrowseGamesPath_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles btnBrowseGamesPath.Click
        Try

            With FolderBrowserDialog1
                ' The dialog opens at the current folder only when that folder exists, otherwise
                ' at the dialog's own default.
                If IO.Directory.Exists(txtGamesPath.Text) Then
                    .SelectedPath = txtGamesPath.Text
                Else
                    .SelectedPath = ""
                End If
                .Description = "Root folder for your GameBase games collection"
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    txtGamesPath.Text = .SelectedPath
                End If
            End With

        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub

    Private Sub txtURL_Validated(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles txtURL.Validated
        Try
            ' The error icon is set or cleared each time the box loses focus; Start checks the
            ' address again anyway.
            If Not CheckUrl() Then
                ErrorProvider1.SetError(txtURL, "Invalid web address")
            Else
                ErrorProvider1.SetError(txtURL, "")
            End If
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles btnStart.Click
        Try
            ' The button text, set by EnableControls, tells which mode it is in. Stopping only
            ' requests cancellation, and the button stays disabled until RunWorkerCompleted
            ' enables it again, so no new run can start while the worker is still finishing the
            ' current file.
            If btnStart.Text = STOP_BTN_TEXT Then
                btnStart.Enabled = False
                BackgroundWorker1.CancelAsync()
            Else
                ' An invalid address makes Start do nothing; the validation icon is the only
                ' feedback.
                If CheckUrl() Then
                    EnableControls(False)
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    rtbProgress.Clear()
                    m_sSourceUrl = txtURL.Text
                    m_sGamesPath = txtGamesPath.Text
                    m_bOverwrite = rbnOverwrite.Checked
                    BackgroundWorker1.RunWorkerAsync(m_sDbName)
                End If
            End If
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub

    Private Sub btnSaveLog_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles btnSaveLog.Click
        Try
            With SaveFileDialog1
                .Title = "Save log to file"
                .Filter = "Text (*.txt)|*.txt"
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' The writer is closed in Finally so the file handle is released even when
                    ' writing fails.
                    Dim writer As IO.StreamWriter = Nothing
                    Try
                        writer = New IO.StreamWriter(.FileName)
                        writer.Write(rtbProgress.Text)

                    Catch ex As Exception
                        Throw ex
                    Finally
                        If writer IsNot Nothing Then writer.Close()
                    End Try

                End If
            End With

        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("http://www.gb64.com/helpus.php")
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Any argument that is not a string skips the download and goes
    ''' straight to completion, and exceptions escaping Download arrive in RunWorkerCompleted as
    ''' e.Error.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, _
                                         ByVal e As System.ComponentModel.DoWorkEventArgs) _
                                         Handles BackgroundWorker1.DoWork

        If TypeOf e.Argument Is String Then
            Download(e.Argument.ToString())
        End If

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, _
                                                  ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
                                                  Handles BackgroundWorker1.ProgressChanged

        ' Runs on the form's thread. Reports without a user state only move the bar, an empty
        ' string adds no line, and any non-string state is treated as a DownloadError.
        ProgressBar1.Value = e.ProgressPercentage
        If Not e.UserState Is Nothing Then
            If TypeOf e.UserState Is String Then
                If e.UserState.ToString.Length > 0 Then
                    addText(e.UserState.ToString())
                End If
            Else
                Dim err As DownloadError = CType(e.UserState, DownloadError)
                addError(String.Format("{0}: {1}", _
                                       err.fileName, _
                                       err.ex.Message))
            End If
        End If

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, _
                                                     ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                                     Handles BackgroundWorker1.RunWorkerCompleted


        Try
            ' Rethrowing passes a failure from the worker to the shared exception handler and
            ' skips the "Done." line.
            If Not e.Error Is Nothing Then
                Throw e.Error
            End If
            addText("Done.")

        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        Finally
            ' The controls come back after a failed run too, so it can be started again.
            EnableControls(True)
            btnStart.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Private Function CheckUrl() As Boolean
        ' Needs an http, https or ftp scheme, a host containing at least one dot, an ending of two
        ' to six letters or dots, and an optional path of word characters, dots, dashes and
        ' slashes; a question mark or space after the scheme makes it fail.
        Dim pattern As String = "(http|ftp|https):\/\/([\da-zA-Z\.-]+)\.([a-zA-Z\.]{2,6})([/\w\.-]*)*/?$"

        Return Regex.IsMatch(txtURL.Text, pattern)
    End Function

    Private Sub EnableControls(ByVal enable As Boolean)
        txtURL.Enabled = enable
        btnBrowseGamesPath.Enabled = enable
        GroupBox1.Enabled = enable
        ' Saving is offered only when the log has text, and never during a run.
        btnSaveLog.Enabled = enable And rtbProgress.TextLength > 0
        btnClose.Enabled = enable
        If enable Then
            btnStart.Text = "Start download"
        Else
            btnStart.Text = STOP_BTN_TEXT
        End If
    End Sub

    Private Sub addText(ByVal text As String)
        With rtbProgress
            .AppendText(text)
            .AppendText(vbNewLine)
        End With
    End Sub

    Private Sub addError(ByVal text As String)
        With rtbProgress
            ' idx marks where the new line will begin, taken before addText moves the end of the
            ' text.
            Dim idx As Integer = .TextLength
            addText(text)
            ' Colours the line just appended in red, then sets the colour back for what follows.
            .Select(idx, .TextLength - idx)
            .SelectionColor = Color.Red
            .Select(.TextLength, 0)
            .SelectionColor = .ForeColor
        End With
    End Sub


    ''' <summary>
    ''' Counts the non-empty filenames first so the progress counter knows the total, then walks the
    ''' sorted list once. A null or empty count result leaves count at 0, which ProgressCounter
    ''' reports as 100 percent.
    ''' </summary>
    Private Sub Download(ByVal dbName As String)

        Dim count As Integer
        Using m_rDB As New DaoDB_ADO(dbName)

            ' Get number of files.
            Dim ds As DataTable = m_rDB.ExecuteQuery("SELECT Count(*) FROM [Games] WHERE ([Filename] <> '');")

            If Not ds Is Nothing AndAlso ds.Rows.Count > 0 Then
                count = CType(ds.Rows(0)(0), Integer)
            End If

            Dim progressCount As New ProgressCounter(count)

            ' Resolve source path.
            Dim sourcePath As String = m_sSourceUrl
            ' Removes one trailing slash so the join with "/" below yields a single separator; the
            ' address passed CheckUrl at start, so it is not empty.
            If sourcePath.Chars(sourcePath.Length - 1) = "/"c Then
                sourcePath = sourcePath.Substring(0, sourcePath.Length - 1)
            End If

            ' Read list of all files.
            ds = m_rDB.ExecuteQuery("SELECT [Filename] FROM [Games] WHERE ([Filename] <> '') ORDER BY [Filename];")

            If Not ds Is Nothing Then

                ' Copy files.
                Using wc As New WebClient

                    For Each dr As DataRow In ds.Rows

                        ' Check for worker cancel.
                        With BackgroundWorker1
                            ' The row is counted before the cancel check, so the "User cancel"
                            ' report includes the row that was not downloaded. Cancellation is
                            ' seen only between files, so a transfer already under way finishes
                            ' first.
                            progressCount.Increment()

                            If .CancellationPending Then
                                .ReportProgress(progressCount.ProgressPercentage(), "User cancel")
                                Exit For
                            End If

                            If progressCount.NewPercentage Then
                                .ReportProgress(progressCount.ProgressPercentage())
                            End If

                        End With

                        ' Resolve sub dir if needed.
                        Dim pathname As String = IO.Path.Combine(m_sGamesPath, _
                                                                      IO.Path.GetDirectoryName(dr.Item(0).ToString()))
                        If Not IO.Directory.Exists(pathname) Then
                            IO.Directory.CreateDirectory(pathname)
                        End If

                        ' Build destination filename.
                        Dim destFilename As String = IO.Path.Combine(m_sGamesPath, _
                                                                     dr.Item(0).ToString())
                        ' Check if file already exists.
                        Try
                            ' With overwrite off, an existing file is skipped silently, with no
                            ' log line; only the bar moves.
                            If m_bOverwrite OrElse _
                               Not IO.File.Exists(destFilename) Then

                                ' Backslashes in the stored name become URL slashes, so
                                ' "A\Game.zip" is fetched from the source address plus
                                ' "/A/Game.zip".
                                wc.DownloadFile(String.Format("{0}/{1}", sourcePath, _
                                                              dr.Item(0).ToString().Replace("\"c, "/")), _
                                                destFilename)

                                BackgroundWorker1.ReportProgress(progressCount.ProgressPercentage(), destFilename)
                            End If
                        Catch ex As Exception
                            ' A failing file is logged and the loop goes on with the next one.
                            ' Errors from creating the directory above are outside this Try, so
                            ' they end the whole run and arrive as e.Error.
                            BackgroundWorker1.ReportProgress(progressCount.ProgressPercentage(), New DownloadError() With {.fileName = dr.Item(0).ToString().Replace("\"c, "/"), _
                                                                                                                           .ex = ex})
                        End Try

                    Next
                End Using

            End If
        End Using

    End Sub


End Class
