''' <summary>
''' Puts the running assembly's version into the label when the form loads.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString()
    End Sub
End Class
