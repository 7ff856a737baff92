Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' saveinfo stores the user's name here once the right code is entered: the program is then unlocked.
        Dim unlocked As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\\Icon Grabber\\User")
        If unlocked IsNot Nothing Then
            EnterKeyToolStripMenuItem.Visible = unlocked.GetValue("p09ku7t5f7") Is Nothing
            unlocked.Close()
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        help1.Show()
    End Sub

    Private Sub EnterKeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnterKeyToolStripMenuItem.Click
        ' The default instance keeps its hidden try count between showings.
        secure1.Show()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        About1.ShowDialog()
    End Sub
End Class
