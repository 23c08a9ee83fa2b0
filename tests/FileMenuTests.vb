' One class, so that no two file dialogs are open at once.
Public Class FileMenuTests
    Private ReadOnly form As New Form1
    ''' <summary>
    ''' Each test gets a fresh instance under xUnit, so each Fact gets its own temporary path.
    ''' </summary>
    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".html")

    ' Clicks item and answers its dialog: types the file's name and presses Open/Save, or Cancel.
    Private Sub ClickAnswering(ByVal item As MenuItem, ByVal cancel As Boolean)
        Dim timer As New Timer
        AddHandler timer.Tick, Sub()
                                   ' The newest open form is taken as the dialog; while that is
                                   ' still the test's own form, the dialog has not appeared, so
                                   ' this tick returns and waits for the next.
                                   Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                   If dialog Is form Then Return
                                   ' Stopping before answering keeps later ticks from acting on
                                   ' the same dialog again.
                                   timer.Stop()
                                   If cancel Then
                                       dialog.CancelButton.PerformClick()
                                   Else
                                       ' The focused control is taken to be the file-name box.
                                       dialog.ActiveControl.Text = file
                                       dialog.AcceptButton.PerformClick()
                                   End If
                               End Sub
        timer.Start()
        ' This blocks inside the handler's modal dialog until the timer's tick answers it.
        item.PerformClick()
        timer.Dispose()
    End Sub

    <Fact>
    Public Sub OpenLoadsTheFileAndShowsItsPathInTheTitle()
        IO.File.WriteAllText(file, "<html>" & vbCrLf & "</html>")
        ClickAnswering(form.mnuOpen, False)
        Assert.Equal("<html>" & vbCrLf & "</html>", form.txthtml.Text)
        ' The expected title is the form's text, two spaces, then the directory and file name
        ' joined by a backslash.
        Assert.Equal("HTML 2K3  " & Path.GetDirectoryName(file) & "\" & Path.GetFileName(file), form.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesTheTextAndSaysSo()
        form.txthtml.Text = "<p>saved</p>"
        ClickAnswering(form.mnuSave, False)
        Assert.Equal("<p>saved</p>", IO.File.ReadAllText(file))
        Assert.Equal("Current work is saved", form.StatusBarPanel2.Text)
    End Sub

    <Fact>
    Public Sub CancelledSaveLeavesTheStatus()
        ClickAnswering(form.mnuSave, True)
        ' A new form's panel starts empty, so cancelling must leave it empty.
        Assert.Equal("", form.StatusBarPanel2.Text)
    End Sub
End Class
