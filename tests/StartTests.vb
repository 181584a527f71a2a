''' <summary>
''' Checks start-up and the main window's ways in and out: the main form that the application
''' framework creates, with its icon and label texts, the About dialog's texts, and closing through
''' the Close button and the Exit menu. Each test runs its form steps through Ui.Run on the shared
''' UI thread, and a nested subclass of the application class reaches the framework's protected
''' creation step.
''' </summary>
Public Class StartTests
    ''' <summary>Reaches the application framework's protected start-up members.</summary>
    Private Class Startup
        Inherits GB2SD.My.MyApplication
        ''' <summary>
        ''' OnCreateMainForm only sets MainForm without starting a message loop, so the test can
        ''' show and inspect the form itself.
        ''' </summary>
        Public Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub MainFormIsFrmMainAndLoadsItsIconAndTexts()
        Ui.Run(Sub()
                   Dim form As frmMain = Assert.IsType(Of frmMain)(New Startup().CreateMainForm())
                   ' The icon is kept from before Show, so that NotSame proves loading replaced it
                   ' with a 16-pixel icon.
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

    <Fact>
    Public Sub AboutShowsTheTitleVersionCopyrightAndDescriptionUntilOK()
        Ui.Run(Sub()
                   Using form As New frmMain()
                       form.Show()
                       Dim about As AboutBox1 = Nothing
                       Dim texts As String() = Nothing
                       ' ShowDialog is modal: this runs inside its message loop.
                       form.BeginInvoke(Sub()
                                            about = Application.OpenForms.OfType(Of AboutBox1)().Single()
                                            texts = {about.lblTitle.Text, about.lblVersion.Text, about.lblCopyright.Text, about.lblDescription.Text}
                                            about.btnOK.PerformClick()
                                        End Sub)
                       ' This click returns only after OK has closed the modal dialog, so about
                       ' and texts are set when the assertions run.
                       form.AboutToolStripMenuItem.PerformClick()
                       Assert.Equal({"GB-2-SD", "Version 1.0.0.0", "Copyright © GB-2-SD developers",
                                    "Copies a GameBase 64 games collection to an SD card, and downloads missing games."}, texts)
                       Assert.False(about.Visible)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CloseAndExitCloseTheMainForm()
        Ui.Run(Sub()
                   ' Each action gets a new form, because closing a shown non-modal form disposes
                   ' it, and IsDisposed shows that the form was closed and not just hidden.
                   For Each click As Action(Of frmMain) In New Action(Of frmMain)() {
                       Sub(form) form.btnClose.PerformClick(), Sub(form) form.ExitToolStripMenuItem.PerformClick()}
                       Dim main As New frmMain()
                       main.Show()
                       click(main)
                       Assert.True(main.IsDisposed)
                   Next
               End Sub)
    End Sub
End Class
