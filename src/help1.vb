''' <summary>
''' Form whose Exit menu item only closes this window.
''' </summary>
Public Class help1

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Me.Close()
    End Sub
End Class
