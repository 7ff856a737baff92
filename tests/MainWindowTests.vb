''' <summary>
''' Clicks each Form1 menu item and checks its window opens, and that reopening the key window after
''' a try and Cancel keeps its count.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MenuItemsOpenTheirWindowsAndKeepTheKeyEntryCount()
        Dim main As New Form1()
        main.Show()
        Try
            main.HelpToolStripMenuItem.PerformClick()
            Assert.True(MyProject.Forms.help1.Visible)

            main.EnterKeyToolStripMenuItem.PerformClick()
            Dim keyEntry As secure1 = MyProject.Forms.secure1
            Assert.True(keyEntry.Visible)
            keyEntry.Button1.PerformClick()
            keyEntry.Button2.PerformClick()
            main.EnterKeyToolStripMenuItem.PerformClick()
            ' The same default instance comes back, so counttries still reads 1 from the earlier
            ' empty try.
            Assert.Same(keyEntry, MyProject.Forms.secure1)
            Assert.True(keyEntry.Visible)
            Assert.Equal("1", keyEntry.counttries.Text)

            Dim aboutShown As Boolean
            ' About is modal, so it is checked and closed from WhenShown's timer.
            WhenShown(AddressOf main.AboutToolStripMenuItem.PerformClick,
                      Sub()
                          aboutShown = MyProject.Forms.About1.Visible
                          MyProject.Forms.About1.Close()
                      End Sub)
            Assert.True(aboutShown)
        Finally
            main.Close()
            DisposeDefaultInstances()
        End Try
    End Sub
End Class
