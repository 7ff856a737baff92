''' <summary>
''' Shows the default About1 dialog, reads its caption and labels while it is open, then clicks OK
''' and checks it closed.
''' </summary>
Public Class AboutTests

    <Fact>
    Public Sub AboutShowsNameAndVersionAndOkClosesIt()
        Dim box As About1 = MyProject.Forms.About1
        Dim caption As String = Nothing, product As String = Nothing, version As String = Nothing
        Try
            ' ShowDialog blocks, so the reads and the OK click run from WhenShown's timer and are
            ' asserted only after it returns.
            WhenShown(Sub() box.ShowDialog(),
                      Sub()
                          caption = box.Text
                          product = box.LabelProductName.Text
                          version = box.LabelVersion.Text
                          box.OKButton.PerformClick()
                      End Sub)
            Assert.Equal("About Icon Grabber", caption)
            Assert.Equal("Icon Grabber", product)
            Assert.Equal("Version " & GetType(About1).Assembly.GetName().Version.ToString(), version)
            Assert.False(box.Visible)
        Finally
            DisposeDefaultInstances()
        End Try
    End Sub
End Class
