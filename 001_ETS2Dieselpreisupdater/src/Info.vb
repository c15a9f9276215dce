''' <summary>
''' Opens a new message in the system's default mail program when the link label is clicked.
''' </summary>
Public Class Info

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start( _
        "mailto:tool@feedback.example")
    End Sub


End Class
