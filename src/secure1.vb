Imports Microsoft.Win32

Public Class secure1
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The attempt count is kept in the counttries control's text, so CInt throws if that text
        ' is not a whole number.
        Dim counstring As Integer = CInt(counttries.Text)
        counstring += 1
        counttries.Text = CStr(counstring)


        ' On the fifth click the log-off starts before the entered code is compared.
        If counstring = 5 Then
            Process.Start("shutdown", "-l -t 00") 'logs off the user
            Application.Exit()
        End If

        If codeentrybox.Text = "56ioplQQ876##rRKl160Xx" Then
            saveinfo()
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The entered code is cleared before the form is hidden, so it is not shown again when the
        ' form reappears.
        codeentrybox.Text = ""
        Me.Hide()
    End Sub

    Public Sub saveinfo()
        ' The two name fields are joined with no separator, so "Ann" and "Lee" are stored as
        ' "AnnLee".
        Dim combinenames As String = firstnamebox.Text.ToString() + secndnambox.Text.ToString()
        Dim grabdataforcount As Microsoft.Win32.RegistryKey
        grabdataforcount = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Icon Grabber\\User", True)
        ' OpenSubKey returns Nothing when the key is absent, so the key is created here, and
        ' either way a writable key is held.
        If grabdataforcount Is Nothing Then
            grabdataforcount = Registry.CurrentUser.CreateSubKey("SOFTWARE\\Icon Grabber\\User")
        End If

        grabdataforcount.SetValue("p09ku7t5f7", combinenames)
        grabdataforcount.Close()

        MsgBox("Program unlocked. Congratulations" & vbCr & "Please restart the progam.")

    End Sub
End Class
