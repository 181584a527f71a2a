' Stand-in for System.Data.OleDb and its Access provider (Microsoft.ACE.OLEDB.12.0), neither of
' which Mono has. It is compiled into GB2SD only when the build is not on Windows, declares only
' what DaoDB_ADO calls, and reads the database with Debian's mdbtools (mdb-ver, mdb-export). Fill
' evaluates one form of statement:
'   SELECT [TOP n] <column list or Count(*)> FROM [table] [WHERE condition] [ORDER BY columns] [;]
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private m_sConnectionString As String
        Friend DataSource As String

        Public Sub New(ByVal connectionString As String)
            m_sConnectionString = connectionString
        End Sub

        Public Sub Open()
            Dim sFile As String = Regex.Match(m_sConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            ' mdb-ver names the Jet or ACE version of an Access file and fails on any other file.
            MdbTools.Run("mdb-ver", sFile)
            DataSource = sFile
        End Sub

        Public Sub Close()
            DataSource = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Friend CommandText As String
        Friend Connection As OleDbConnection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private m_rCommand As OleDbCommand

        Public Sub New(ByVal command As OleDbCommand)
            m_rCommand = command
        End Sub

        ''' <summary>
        ''' Puts the statement's result into the DataSet as its first table and returns its row count.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Dim m As Match = Regex.Match(m_rCommand.CommandText,
                "^\s*SELECT\s+(?:TOP\s+(?<top>\d+)\s+)?(?<columns>.+?)\s+FROM\s+\[?(?<table>[^\]]+?)\]?" &
                "(?:\s+WHERE\s+(?<where>.+?))?(?:\s+ORDER\s+BY\s+(?<order>.+?))?\s*;?\s*$",
                RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then
                Throw New ExternalException("Syntax error in SQL statement: " & m_rCommand.CommandText)
            End If
            Dim rTable As DataTable = MdbTools.Export(m_rCommand.Connection.DataSource, m.Groups("table").Value)
            ' DataTable.Select reads the same bracketed names, <> and '' literals as Access.
            Dim rRows As IEnumerable(Of DataRow) = rTable.Select(m.Groups("where").Value, m.Groups("order").Value)
            If m.Groups("top").Success Then rRows = rRows.Take(Integer.Parse(m.Groups("top").Value))

            Dim rResult As New DataTable(rTable.TableName)
            If Regex.IsMatch(m.Groups("columns").Value, "^Count\(\*\)$", RegexOptions.IgnoreCase) Then
                rResult.Columns.Add("Expr1000", GetType(Integer))
                rResult.Rows.Add(rRows.Count())
            Else
                Dim sColumns As String() = m.Groups("columns").Value.Split(","c).
                    Select(Function(c) c.Trim().Trim("["c, "]"c)).ToArray()
                For Each sColumn As String In sColumns
                    rResult.Columns.Add(rTable.Columns(sColumn).ColumnName, GetType(String))
                Next
                For Each rRow As DataRow In rRows
                    rResult.Rows.Add(sColumns.Select(Function(c) rRow(c)).ToArray())
                Next
            End If
            dataSet.Tables.Add(rResult)
            Return rResult.Rows.Count
        End Function
    End Class

    Friend Module MdbTools
        ''' <summary>
        ''' Reads a whole table with mdb-export, every field as text.
        ''' </summary>
        Function Export(ByVal file As String, ByVal table As String) As DataTable
            Dim rTable As New DataTable(table)
            Using parser As New TextFieldParser(New IO.StringReader(Run("mdb-export", file, table)))
                parser.SetDelimiters(",")
                parser.HasFieldsEnclosedInQuotes = True
                If parser.EndOfData Then Return rTable
                For Each sName As String In parser.ReadFields()
                    rTable.Columns.Add(sName, GetType(String))
                Next
                Do Until parser.EndOfData
                    rTable.Rows.Add(parser.ReadFields())
                Loop
            End Using
            Return rTable
        End Function

        ''' <summary>
        ''' Runs an mdbtools command and returns what it prints; a failure carries its message.
        ''' </summary>
        Function Run(ByVal tool As String, ParamArray args As String()) As String
            Dim info As New ProcessStartInfo(tool, String.Join(" ", args.Select(Function(a) """" & a.Replace("""", "\""") & """"))) With {
                .UseShellExecute = False,
                .RedirectStandardOutput = True,
                .RedirectStandardError = True,
                .StandardOutputEncoding = Text.Encoding.UTF8
            }
            Using p As Process = Process.Start(info)
                Dim errors As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync()
                Dim output As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then
                    Throw New ExternalException(String.Format("{0} {1}: {2}", tool, String.Join(" ", args), errors.Result.Trim()))
                End If
                Return output
            End Using
        End Function
    End Module

End Namespace
