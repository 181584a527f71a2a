Imports System.IO
Imports System.Data
Imports System.Data.OleDb

Public Class DaoDB_ADO
    Implements IDisposable

    ' To detect redundant calls
    Private m_bDisposedValue As Boolean

    Private m_rConn As OleDbConnection

    Public Sub New(ByVal databaseName As String)
        ' File.Exists is also False for an unreadable path, so both cases fail here, before the
        ' provider is tried.
        If Not File.Exists(databaseName) Then
            Throw New ArgumentException( _
                String.Format( _
                    "File ""{0}"" does not exist or you do not have permission to read it.", _
                    databaseName))
        End If

        m_rConn = New OleDbConnection( _
                        String.Format( _
                            "Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Persist Security Info=False;", _
                            databaseName))

        m_rConn.Open()
    End Sub

    Public Function ExecuteQuery(ByVal SQL As String) As DataTable
        Dim dataAddapter As OleDbDataAdapter
        Dim myCommand As OleDbCommand

        ' initialize our DataSet
        Dim d As New DataSet()

        ' initialize our command object
        myCommand = New OleDbCommand(SQL, m_rConn)

        ' execute our SQL statement and return the DataSet object
        dataAddapter = New OleDbDataAdapter(myCommand)
        ' The connection is already open, so Fill leaves it open.
        dataAddapter.Fill(d)

        ' Only the first table is returned; a statement with no result set leaves Tables empty and
        ' this index throws.
        Return d.Tables(0)
    End Function

#Region " IDisposable Support "
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not m_bDisposedValue Then
            If disposing Then
                m_rConn.Close()
            End If
        End If
        ' Set after any call, so a repeated Dispose never closes the connection twice.
        m_bDisposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
