''' <summary>
''' Shows the default help1 window, checks its text box holds the designer resource text, and checks
''' that only the second Exit item hides it.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub HelpShowsItsTextAndOnlyTheInnerExitClosesIt()
        Dim help As help1 = MyProject.Forms.help1
        Try
            help.Show()
            Dim expected As String = New ComponentModel.ComponentResourceManager(GetType(help1)).GetString("RichTextBox1.Text")
            Assert.Contains("Enter Key", expected)
            Assert.Equal(expected, help.RichTextBox1.Text)

            ' The first Exit item must leave the window open.
            help.ExitToolStripMenuItem.PerformClick()
            Assert.True(help.Visible)
            help.ExitToolStripMenuItem1.PerformClick()
            Assert.False(help.Visible)
        Finally
            DisposeDefaultInstances()
        End Try
    End Sub
End Class
