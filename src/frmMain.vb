' Main window of a tool that extracts games from a GameBase collection. On load it finds the
' database and games folder through the current user's registry and a Paths.ini file. It then
' checks the database by reading one row of its Games table, and m_bValidGbDb decides whether
' Start and Download can be used. Start packs the chosen paths and mode into ExtractionParameters
' and runs an Extractor on BackgroundWorker1, whose progress comes back to the label and bar; Stop
' sets the worker's cancellation flag, which the Extractor polls through a delegate. For the
' free-hand mode, a nested Calculator caches game names and per-letter-count figures to fill the
' minimum spinner.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.IO
Imports Ionic.Zip

Public Class frmMain

    Public Sub New()
        InitializeComponent()
        ' BackgroundWorker1_DoWork has no Handles clause, so without this line the worker would
        ' run no extraction at all.
        AddHandler BackgroundWorker1.DoWork, AddressOf BackgroundWorker1_DoWork
    End Sub

#Region "Events"
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = Resources.GetIcon("Logo.ico")
            ' GamebaseMdbLocation fills m_sVersion and m_sGbPath, which GamesFolder then reads, so
            ' these calls must keep this order. An empty lookup result leaves m_bValidGbDb False,
            ' and EnableControls then opens the form with Start and Download disabled.
            ValidateMdb(GamebaseMdbLocation())
            txtGamesPath.Text = GamesFolder()
            EnableControls(True)
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
#End Region

#Region "UI Controls"

#Region "Buttons"
    Private Sub btnBrowseMDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseMDB.Click
        Try
            With OpenFileDialog1
                .FileName = ""
                .Filter = "Database (*.mdb)|*.mdb"
                .CheckPathExists = True
                .AddExtension = True
                If .ShowDialog() = DialogResult.OK Then
                    ' ValidateMdb copies the choice into txtMDB only when the check passes; a
                    ' rejected file leaves the previous text in place but clears m_bValidGbDb, so
                    ' EnableControls disables Start and Download.
                    ValidateMdb(.FileName)
                    EnableControls(True)
                End If
            End With
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
    Private Sub btnBrowseGamesPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseGamesPath.Click
        Try
            With FolderBrowserDialog1
                .SelectedPath = ""
                .Description = "Root folder for your GameBase games collection"
                If .ShowDialog() = DialogResult.OK Then
                    txtGamesPath.Text = .SelectedPath
                End If
                ' Runs even when the dialog is cancelled, so Start is always re-evaluated against
                ' the current contents of both path boxes.
                EnableControls(True)
            End With
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
    Private Sub btnExtractionPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtractionPath.Click
        Try
            With FolderBrowserDialog1
                .SelectedPath = ""
                .Description = "Destination for the extracted games"
                If .ShowDialog() = DialogResult.OK Then
                    txtDestination.Text = .SelectedPath
                End If
                EnableControls(True)
            End With
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Try
            ' The download form gets the current database path and games folder, and the Using
            ' block disposes it once the modal dialog closes.
            Using frmD As New frmDownload(txtMDB.Text, txtGamesPath.Text)
                frmD.ShowDialog(Me)
            End Using
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
#End Region

#Region "LinkLabel"
    Private Sub llGB64_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbGB64.LinkClicked
        Try
            Process.Start("http://www.gb64.com")
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
#End Region

#Region "Numerical Up Downs"
    Private Sub nudLetters_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLetters.ValueChanged
        Try
            ' While the free-hand option is off, value changes do not build a Calculator, which
            ' would query every game name.
            If nudLetters.Enabled Then
                SetNudMaximum()
            End If
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
#End Region

#Region "Radio Buttons"
    Private Sub rdbFreeHand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbFreeHand.CheckedChanged
        Try
            ' Both spinners follow the free-hand radio button; switching it on computes the figure
            ' for the current letter count at once.
            nudLetters.Enabled = rdbFreeHand.Checked
            nudMin.Enabled = rdbFreeHand.Checked
            If nudLetters.Enabled Then
                SetNudMaximum()
            End If
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
#End Region

#Region "Close"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
#End Region

#Region "Start Extraction"
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Try
            ' The button text doubles as the running flag, since EnableControls sets it to "&Stop"
            ' while work runs. Disabling the button blocks a second cancel request;
            ' RunWorkerCompleted enables it again.
            If btnStart.Text = "&Stop" Then
                btnStart.Enabled = False
                BackgroundWorker1.CancelAsync()
            Else
                Dim xParams As ExtractionParameters
                xParams = New ExtractionParameters()
                xParams.GBdb = txtMDB.Text
                xParams.GbGamesPath = txtGamesPath.Text
                xParams.DestinationPath = txtDestination.Text
                ' NumberOfLetters and MaxFiles are set only in the free-hand branch; the other two
                ' modes leave them unset here.
                If rbnNoSubs.Checked Then
                    xParams.ExtractionType = ExtractionParameters.ExtractionType_Enum.NoSubs
                ElseIf rbnOriginal.Checked Then
                    xParams.ExtractionType = ExtractionParameters.ExtractionType_Enum.Original
                Else
                    xParams.ExtractionType = ExtractionParameters.ExtractionType_Enum.FreeHand
                    xParams.NumberOfLetters = Decimal.ToInt32(nudLetters.Value)
                    xParams.MaxFiles = Decimal.ToInt32(nudMin.Value)
                End If
                ' Controls are locked before the worker starts, so the paths cannot change
                ' mid-run. RunWorkerAsync throws if the worker is still busy, which the Start/Stop
                ' toggle prevents.
                EnableControls(False)
                ProgressBar1.Value = 0
                lblProgress.Text = ""
                BackgroundWorker1.RunWorkerAsync(xParams)
            End If
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
#End Region

#End Region

#Region "Main routine"
    Private Function GamebaseMdbLocation() As String
        Dim strPath As String
        Dim reg As RegKey
        strPath = ""
        ' Under the current user's GB64 GameBase key, the Startup value "GameBase" names the
        ' version V. The default value of that version's BrowsePaths gives a base folder B, and
        ' the database is expected at B\V\V.mdb.
        reg = New RegKey(Microsoft.Win32.RegistryHive.CurrentUser, "Software\GB64\GameBase")
        ' m_sVersion and m_sGbPath remain set as a side effect for GamesFolder; an empty return
        ' means no existing database file was found.
        If (reg.Navigate("Startup")) Then
            m_sVersion = ""
            If reg.TryGetValue("GameBase", m_sVersion) Then
                If (reg.Navigate(String.Format("\\GameBase\{0}\BrowsePaths", m_sVersion))) Then
                    m_sGbPath = ""
                    If reg.TryGetValue("", m_sGbPath) Then
                        If File.Exists(Path.Combine(m_sGbPath, m_sVersion, m_sVersion + ".mdb")) Then
                            strPath = Path.Combine(m_sGbPath, m_sVersion, m_sVersion + ".mdb")
                        End If
                    End If
                End If
                ' When the version-specific BrowsePaths yields no existing file, the fixed
                ' "Gamebase 64" key supplies the base folder instead, while m_sVersion still names
                ' both the subfolder and the file.
                If (strPath.Length = 0) Then
                    If (reg.Navigate("\\GameBase\Gamebase 64\BrowsePaths")) Then
                        m_sGbPath = ""
                        If reg.TryGetValue("", m_sGbPath) Then
                            If File.Exists(Path.Combine(m_sGbPath, m_sVersion, m_sVersion + ".mdb")) Then
                                strPath = Path.Combine(m_sGbPath, m_sVersion, m_sVersion + ".mdb")
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return strPath
    End Function
    Private m_sVersion As String = ""
    Private m_sGbPath As String = ""
    ''' <summary>
    ''' True only after ValidateMdb has read at least one row from the Games table of the file now
    ''' shown in txtMDB.
    ''' </summary>
    Private m_bValidGbDb As Boolean
    ''' <summary>
    ''' Reads Paths.ini next to the database and scans to the first line containing "[Games]". From
    ''' there it scans to the first line starting with "1 =" and returns everything after the first
    ''' "=" exactly as written, so "1=Games" gives "Games". Without a [Games] line the second loop
    ''' never runs and the result is "".
    ''' </summary>
    Private Function GamesFolder() As String
        Dim strReturn As String
        If (m_sVersion.Length > 0) Then
            If (m_sGbPath.Length > 0) Then
                Dim strFile As String
                strFile = Path.Combine(m_sGbPath, m_sVersion, "Paths.ini")
                If File.Exists(strFile) Then
                    Try
                        Dim sReader As New StreamReader(strFile)
                        Dim strLine As String = ""
                        Dim fFound As Boolean
                        fFound = False
                        Do While (Not sReader.EndOfStream And Not fFound)
                            strLine = sReader.ReadLine()
                            fFound = Regex.IsMatch(strLine, "\s*\[Games\]\s*")
                        Loop
                        fFound = False
                        Do While (Not sReader.EndOfStream And Not fFound)
                            strLine = sReader.ReadLine()
                            fFound = Regex.IsMatch(strLine, "^\s*1\s*=")
                        Loop
                        sReader.Close()
                        ' IndexOf finds the "=" that the regex required, so any found line passes
                        ' here; a line that ends right after "=" yields an empty folder.
                        If (fFound AndAlso strLine.Length > strLine.IndexOf("="c)) Then
                            strReturn = strLine.Substring(strLine.IndexOf("="c) + 1)
                        Else
                            strReturn = ""
                        End If
                    Catch ex As Exception
                        strReturn = ""
                    End Try
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Else
            Return ""
        End If
        Return strReturn
    End Function
    Private Sub ValidateMdb(ByVal fileName As String)
        ' A missing name, an empty name or a nonexistent file marks the database invalid without
        ' setting any error text.
        If Not fileName Is Nothing AndAlso fileName.Length > 0 AndAlso File.Exists(fileName) Then
            Try
                Using dbConn As New DaoDB_ADO(fileName)
                    Dim dtC As DataTable
                    Try
                        ' The check passes only if the file opens, has a Games table with Name and
                        ' Filename columns, and holds at least one row.
                        dtC = dbConn.ExecuteQuery("SELECT TOP 1 [Name], [Filename] FROM [Games];")
                        m_bValidGbDb = Not dtC Is Nothing AndAlso dtC.Rows.Count > 0
                    Catch ex As Exception
                        m_bValidGbDb = False
                        ErrorProvider1.SetError(txtMDB, ex.Message)
                    End Try
                End Using
            Catch ex As Exception
                ' ArgumentException from opening the connection is shown on txtMDB like a query
                ' error; every other exception goes up to the caller's ExceptionHandler.
                If TypeOf (ex) Is ArgumentException Then
                    m_bValidGbDb = False
                    ErrorProvider1.SetError(txtMDB, ex.Message)
                Else
                    Throw ex
                End If
            End Try
        Else
            m_bValidGbDb = False
        End If
        ' Only an accepted database replaces the text in txtMDB and clears its error icon.
        If m_bValidGbDb Then
            txtMDB.Text = fileName
            ErrorProvider1.SetError(txtMDB, "")
            ' The free-hand figures are computed anew from the database now shown.
            m_rCalculator = Nothing
        End If
    End Sub
#End Region

#Region "UI controls in main routine"
    ''' <summary>
    ''' btnStart ignores the enable argument, so during a run it stays enabled and acts as Stop.
    ''' gbxDestinationOptions follows it, so the mode cannot change while the worker runs.
    ''' </summary>
    Private Sub EnableControls(ByVal enable As Boolean)
        btnDownload.Enabled = enable And m_bValidGbDb
        btnStart.Enabled = m_bValidGbDb And txtDestination.TextLength > 0 And txtGamesPath.TextLength > 0
        gbxDestinationOptions.Enabled = enable And btnStart.Enabled
        btnBrowseGamesPath.Enabled = enable
        btnBrowseMDB.Enabled = enable
        btnClose.Enabled = enable
        btnExtractionPath.Enabled = enable
        If enable Then
            btnStart.Text = "&Start Extraction"
            Me.Cursor = Cursors.Default
        Else
            btnStart.Text = "&Stop"
            Me.Cursor = Cursors.WaitCursor
        End If
    End Sub
#End Region

#Region "Setting Numeric Up Down Maximum"
    Private m_rCalculator As Calculator
    ''' <summary>
    ''' The calculator is built from txtMDB.Text on first use and kept until ValidateMdb takes
    ''' another database.
    ''' </summary>
    Private Sub SetNudMaximum()
        If m_rCalculator Is Nothing Then
            m_rCalculator = New Calculator(txtMDB.Text)
        End If
        Dim iTemp As Integer
        iTemp = m_rCalculator.GetMinimum(Decimal.ToInt32(nudLetters.Value))
        txtBiggest.Text = iTemp.ToString()
        ' Value must lie within nudMin's Minimum and Maximum or the assignment throws, and the
        ' caller's handler reports it.
        nudMin.Value = iTemp
    End Sub

    ''' <summary>
    ''' Holds the cleansed game names of a single database, plus a cache of results keyed by letter
    ''' count.
    ''' </summary>
    Private Class Calculator
        Private m_sGameList As List(Of String)
        Private m_sDatabase As String
        Private m_iMinima As Dictionary(Of Integer, Integer)
        Public Sub New(ByVal gbDb As String)
            m_sDatabase = gbDb
            m_iMinima = New Dictionary(Of Integer, Integer)
            m_sGameList = New List(Of String)
            LoadGameList()
        End Sub
        Private Sub LoadGameList()
            Dim dtGameList As DataTable
            Using dbConnexion As New DaoDB_ADO(m_sDatabase)
                ' Empty names are excluded, and the ORDER BY keeps equal leading letters adjacent
                ' for GetMinimum.
                dtGameList = dbConnexion.ExecuteQuery("SELECT [Name] FROM [Games] WHERE ([Name] <> '') ORDER BY [Name];")
            End Using
            If Not dtGameList Is Nothing AndAlso dtGameList.Rows.Count > 0 Then
                Dim dr As DataRow
                For Each dr In dtGameList.Rows
                    ' Names are trimmed and then passed through Extractor.CleanseName, so the
                    ' counts use the same cleansed form the Extractor works with.
                    m_sGameList.Add(Extractor.CleanseName(dr(0).ToString().Trim))
                Next
            End If
        End Sub
        ''' <summary>
        ''' Counts runs of equal short names in list order and returns the longest, so a run of
        ''' three equal keys yields 3, and a list with no repeats 1. Equal keys count
        ''' together only when adjacent, which leans on the ORDER BY in LoadGameList. Results are
        ''' cached per letter count.
        ''' </summary>
        Public Function GetMinimum(ByVal numberOfLetters As Integer) As Integer
            If Not m_iMinima.ContainsKey(numberOfLetters) Then
                Dim iMin As Integer
                Dim sCurrent As String
                Dim sShort As String
                Dim iC As Integer
                ' Trace with keys A, A, B, B, B, C: iC runs 1, 2, 1, 2, 3, 1 and iMin ends at 3.
                ' An empty list gives 0.
                iMin = 0
                sCurrent = ""
                For Each s As String In m_sGameList
                    sShort = Extractor.ShortName(s, numberOfLetters)
                    If Not sCurrent = sShort Then
                        iC = 0
                        sCurrent = sShort
                    End If
                    iC = iC + 1
                    If iC > iMin Then
                        iMin = iC
                    End If
                Next
                m_iMinima(numberOfLetters) = iMin
            End If
            Return m_iMinima(numberOfLetters)
        End Function
    End Class

#End Region

#Region "Background wroker functions"
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' Runs on the UI thread. UserState must not be Nothing, and the percentage must lie within
        ' the bar's Minimum and Maximum, or the handler throws.
        lblProgress.Text = e.UserState.ToString()
        ProgressBar1.Value = e.ProgressPercentage
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            ' Re-enables Start after Stop disabled it; EnableControls alone would also keep it
            ' enabled when the database and both paths are still valid.
            btnStart.Enabled = True
            EnableControls(True)
            ProgressBar1.Value = 0
            lblProgress.Text = ""
            ' An exception thrown in DoWork arrives here in e.Error and is rethrown after the UI
            ' reset so the common handler reports it. DoWork never sets e.Cancel, so a stopped run
            ' ends here the same way as a finished one.
            If Not e.Error Is Nothing Then
                Throw e.Error
            End If
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Runs on a worker thread. The Extractor gets the parameters and a callback that polls the
        ' cancellation flag. Its Progress event goes to ReportProgress, which raises
        ' ProgressChanged on the UI thread but throws if WorkerReportsProgress is off.
        Dim xtr As New Extractor(CType(e.Argument, ExtractionParameters), AddressOf CancellationPending)
        AddHandler xtr.Progress, AddressOf BackgroundWorker1.ReportProgress
        xtr.Extract()
    End Sub
    ''' <summary>
    ''' Matches CancellationPending, so the Extractor can poll for Stop without holding a reference
    ''' to the form or its worker.
    ''' </summary>
    Public Delegate Function dgCancellationPending() As Boolean
    Private Function CancellationPending() As Boolean
        Return BackgroundWorker1.CancellationPending
    End Function
#End Region

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            Me.Close()
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
    Private Sub DownloadGamesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadGamesToolStripMenuItem.Click
        ' The menu item reuses the button handler, including its error handling.
        btnDownload_Click(sender, e)
    End Sub
    Private Sub AboutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Try
            AboutBox1.ShowDialog(Me)
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        End Try
    End Sub
    ''' <summary>
    ''' For each row of a SQL Server table, writes one tab-separated line per zip entry with the zip
    ''' path, the row's Original_ID and the entry name. Rows whose file is missing or is not a zip
    ''' are skipped.
    ''' </summary>
    Private Sub DumpZipsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DumpZipsToolStripMenuItem.Click

        Dim swri As StreamWriter = Nothing
        Dim sqlcnn As SqlConnection = Nothing
        Try
            sqlcnn = New SqlConnection("Server=.;Database=C64_Games;Integrated Security=SSPI;")
            sqlcnn.Open()
            Dim sqlcmd As New SqlCommand("SELECT * FROM GameBaseGames", sqlcnn)
            Dim da As New SqlDataAdapter(sqlcmd)
            Dim dt As New DataTable
            da.Fill(dt)
            swri = New StreamWriter("c:\temp\gb64_v11.txt")
            For Each dr As DataRow In dt.Rows
                ' Path.Combine returns the filename column unchanged when it is already an
                ' absolute path.
                Dim s As String = Path.Combine(Me.txtGamesPath.Text, dr("filename").ToString)
                If File.Exists(s) AndAlso ZipFile.IsZipFile(s) Then
                    Using z As ZipFile = ZipFile.Read(s)
                        z.ExtractExistingFile = ExtractExistingFileAction.DoNotOverwrite
                        For Each entry As ZipEntry In z
                            swri.Write(s)
                            swri.Write(vbTab)
                            swri.Write(dr("Original_ID").ToString)
                            swri.Write(vbTab)
                            swri.WriteLine(entry.FileName)
                        Next
                    End Using
                End If
            Next
        Catch ex As Exception
            ExceptionHandler.Handle(ex)
        Finally
            ' The writer and connection are closed even after an error, so the lines written
            ' before a failure are flushed to the file.
            If Not swri Is Nothing Then
                swri.Close()
            End If
            If Not sqlcnn Is Nothing Then
                sqlcnn.Close()
            End If
        End Try

    End Sub

End Class
