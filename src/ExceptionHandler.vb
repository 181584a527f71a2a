Imports System.IO
Imports System.Windows.Forms

Public Class ExceptionHandler
    Public Overloads Shared Sub Handle(ByVal ex As Exception)
        MessageBox.Show(ex.Message, "GB-2-SD", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)

        ' Save the exception to a file
        Dim sw As StreamWriter = Nothing
        ' Any failure while logging is swallowed; the user has already seen the message.
        Try
            ' Save in the Windows temp path
            sw = New StreamWriter( _
                        Path.Combine( _
                            Path.GetTempPath(), "GB2SD_Errorlog.txt"))

            sw.WriteLine(DateTime.Now)
            sw.WriteLine(ex.Message)
            sw.WriteLine(ex.StackTrace)

            ' While the exception has inner exceptions, output them
            While (Not (ex.InnerException) Is Nothing)
                ' Walks the chain to the innermost cause, logging each one.
                ex = ex.InnerException
                sw.WriteLine(ex.Message)
                sw.WriteLine(ex.StackTrace)
            End While

            sw.WriteLine()
        Catch ex2 As Exception
            ' unable to create log
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Sub
End Class
