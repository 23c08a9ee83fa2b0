''' <summary>
''' Builds its whole window in code: a multiline text box that fills the form, a status bar with one
''' panel that springs to the bar's free width, and a File menu whose Open and Save items call open
''' and save.
''' </summary>
Public Class Form1
    Inherits Form
    Friend txthtml As New TextBox
    Friend odlgtextfile As New OpenFileDialog
    Friend sfd1 As New SaveFileDialog
    Friend StatusBarPanel2 As New StatusBarPanel
    Friend WithEvents mnuOpen As New MenuItem("&Open")
    Friend WithEvents mnuSave As New MenuItem("&Save")

    Public Sub New()
        fmainform = Me 'Module1 works on this form
        Text = "HTML 2K3"
        txthtml.Multiline = True
        txthtml.ScrollBars = ScrollBars.Vertical
        txthtml.Dock = DockStyle.Fill
        StatusBarPanel2.AutoSize = StatusBarPanelAutoSize.Spring
        Dim statusbar As New StatusBar
        statusbar.ShowPanels = True
        statusbar.Panels.Add(StatusBarPanel2)
        ' The Fill box is added before the status bar because docking lays out later-added
        ' controls first, so the bar takes the bottom strip and the box fills only what remains
        ' instead of running under it.
        Controls.Add(txthtml)
        Controls.Add(statusbar)
        Menu = New MainMenu(New MenuItem() {New MenuItem("&File", New MenuItem() {mnuOpen, mnuSave})})
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click
        open()
    End Sub

    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click
        save()
    End Sub
End Class
