Public Class StartTests
    ''' <summary>Reaches the application framework's protected start-up members.</summary>
    Private Class Startup
        Inherits GB2SD.My.MyApplication
        Public Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub MainFormIsFrmMainAndLoadsItsIconAndTexts()
        Ui.Run(Sub()
                   Dim form As frmMain = Assert.IsType(Of frmMain)(New Startup().CreateMainForm())
                   Dim defaultIcon As Drawing.Icon = form.Icon
                   form.Show()
                   Application.DoEvents()
                   Assert.NotSame(defaultIcon, form.Icon)
                   Assert.Equal(16, form.Icon.Width)
                   For Each label As Label In {form.Label3, form.Label4, form.Label5, form.Label6, form.Label11}
                       Assert.False(String.IsNullOrWhiteSpace(label.Text), label.Name)
                   Next
                   Assert.Contains("Free hand", form.Label11.Text)
                   form.Close()
               End Sub)
    End Sub
End Class
