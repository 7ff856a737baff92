<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers for driving the program's windows from a test thread.
''' </summary>
Module Windows

    ''' <summary>
    ''' Runs show, which blocks in a modal dialog, and calls whileShown from the dialog's own loop.
    ''' </summary>
    Sub WhenShown(ByVal show As Action, ByVal whileShown As Action)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   whileShown()
                               End Sub
        timer.Start()
        show()
        timer.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes this thread's default form instances, so the next test starts afresh.
    ''' </summary>
    Sub DisposeDefaultInstances()
        MyProject.Forms.About1 = Nothing
        MyProject.Forms.help1 = Nothing
        MyProject.Forms.secure1 = Nothing
    End Sub
End Module
