''' <summary>
''' Fills the about box's caption and labels from the application's assembly information when it
''' loads, and closes it when OK is clicked.
''' </summary>
Public Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Title, version, copyright and description come from the assembly's attributes.
        With My.Application.Info
            Me.Text = String.Format("About {0}", .Title)
            lblTitle.Text = .Title
            lblVersion.Text = String.Format("Version {0}", .Version)
            lblCopyright.Text = .Copyright
            lblDescription.Text = .Description
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
