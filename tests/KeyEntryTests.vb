''' <summary>
''' Checks that a wrong code counts one try without writing the unlock value, that the fifth wrong
''' try runs the log-off, and that Form1 hides Enter Key only when the unlock value exists.
''' </summary>
Public Class KeyEntryTests

    ''' <summary>
    ''' Form1 reads this subkey on load; each test that may create it deletes the parent tree
    ''' afterwards so no unlock value leaks into the next.
    ''' </summary>
    Private Const UnlockKey As String = "SOFTWARE\Icon Grabber\User"

    <Fact>
    Public Sub WrongCodeCountsOneTryAndCancelClearsAndHides()
        Dim keyEntry As secure1 = MyProject.Forms.secure1
        Try
            keyEntry.Show()
            keyEntry.firstnamebox.Text = "Test"
            keyEntry.secndnambox.Text = "User"
            keyEntry.codeentrybox.Text = "wrong code"
            keyEntry.Button1.PerformClick()
            Assert.Equal("1", keyEntry.counttries.Text)
            Assert.True(keyEntry.Visible)
            ' Registry.GetValue gives Nothing whether the subkey or the value is missing, so this
            ' holds either way.
            Assert.Null(Registry.GetValue("HKEY_CURRENT_USER\" & UnlockKey, "p09ku7t5f7", Nothing))

            keyEntry.Button2.PerformClick()
            Assert.Equal("", keyEntry.codeentrybox.Text)
            Assert.False(keyEntry.Visible)
        Finally
            DisposeDefaultInstances()
            Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Icon Grabber", False)
        End Try
    End Sub

    <Fact>
    Public Sub FifthWrongTryRunsTheLogOff()
        ' The log-off must reach the stand-in in stubs/, never this machine's shutdown.
        Assert.EndsWith("stubs", Environment.GetEnvironmentVariable("PATH").Split(":"c)(0))
        Dim log As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("SHUTDOWN_LOG", log)
        Dim openAfterFour As Boolean
        ' Application.Exit posts its quit to the running main form's thread, so the tries run the window as one.
        Dim tries As New Threading.Thread(
            Sub()
                Dim keyEntry As secure1 = MyProject.Forms.secure1
                AddHandler keyEntry.Shown, Sub()
                                               keyEntry.codeentrybox.Text = "wrong code"
                                               For tried As Integer = 1 To 4
                                                   keyEntry.Button1.PerformClick()
                                               Next
                                               ' Read after four tries, on the window's own thread;
                                               ' the test thread asserts it only after Join.
                                               openAfterFour = keyEntry.Visible
                                               keyEntry.Button1.PerformClick()
                                           End Sub
                ' Running it as this thread's main form lets the exit after the fifth try end Run,
                ' so the thread finishes.
                Application.Run(keyEntry)
            End Sub) With {.IsBackground = True}
        Try
            tries.Start()
            ' Waits at most 10000 ms; as a background thread it cannot keep the test process alive
            ' if the window hangs.
            Assert.True(tries.Join(10000), "the fifth try did not exit")
            Assert.True(openAfterFour)
            Dim waited As Integer = 0
            ' Polls every 100 ms for up to 10000 ms, since the command may write its line after
            ' the window thread has ended.
            Do While IO.File.ReadAllText(log) = "" AndAlso waited < 10000
                Threading.Thread.Sleep(100)
                waited += 100
            Loop
            Assert.Equal("-l -t 00" & vbLf, IO.File.ReadAllText(log))
        Finally
            Environment.SetEnvironmentVariable("SHUTDOWN_LOG", Nothing)
            IO.File.Delete(log)
        End Try
    End Sub

    <Fact>
    Public Sub MainWindowHidesEnterKeyOnlyWhenTheUnlockValueIsThere()
        ' Each call builds, shows and disposes a new Form1, so its Load handler reads the registry
        ' afresh.
        Dim enterKeyShown As Func(Of Boolean) = Function()
                                                    Using main As New Form1()
                                                        main.Show()
                                                        Return main.EnterKeyToolStripMenuItem.Available
                                                    End Using
                                                End Function
        Try
            Assert.True(enterKeyShown())
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(UnlockKey)
            ' A subkey without the value still leaves Enter Key available.
            Assert.True(enterKeyShown())
            key.SetValue("p09ku7t5f7", "TestUser")
            key.Close()
            Assert.False(enterKeyShown())
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Icon Grabber", False)
        End Try
    End Sub
End Class
