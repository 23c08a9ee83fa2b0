Module Module1
    Public fmainform As Form1
    Dim filename As String 'Current file name, kept between open and save
    Public Sub open()
        Dim fstream As IO.StreamReader
        Try
            ' fmainform must be assigned before open or save is called.
            With fmainform.odlgtextfile
                .DefaultExt = "html" 'Default file extension
                .DereferenceLinks = True 'Resolve Shortcut files
                .Filter = "Web files (*.html)|*.html|All files|*.*" 'Files Filter
                .Multiselect = False 'Allow/Dissallow multiselect
                .RestoreDirectory = True 'Restore current directory when closing the dailog
                .ShowHelp = True 'Show help button
                .ShowReadOnly = False 'Show read only checkbox
                .Title = "Select a file to open" 'Dialog title
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    filename = .FileName
                    'Load the content of the selected file in the textbox
                    fstream = New IO.StreamReader(.OpenFile())
                    fmainform.txthtml.Text = fstream.ReadToEnd()
                    ' The title is set only after the read succeeds, so a failed load keeps the
                    ' old title. Directory plus "\" plus name gives the full path, e.g.
                    ' "C:\web\a.html" becomes "HTML 2K3  C:\web\a.html" with two spaces.
                    fmainform.Text = "HTML 2K3  " & IO.Path.GetDirectoryName(.FileName) & "\" & IO.Path.GetFileName(.FileName) 'alter the titlebar of the program
                End If
            End With
        Catch theError As Exception
            MessageBox.Show(theError.Message, fmainform.Text)
        Finally
            'If a stream is open then close it.
            If Not fstream Is Nothing Then
                ' fstream stays Nothing when the dialog is cancelled, so Close runs only for a
                ' stream that was opened, including after a failed read.
                fstream.Close()
            End If
        End Try
    End Sub
    Public Sub save()
        Dim fstream As IO.StreamWriter
        Try
            With fmainform.sfd1
                .AddExtension = True 'Auto add file extension
                .CheckPathExists = True 'Check for a valid path
                .CreatePrompt = False 'Disable Create Prompt
                .OverwritePrompt = True 'Enable Overwrite prompt
                .ValidateNames = True 'Validate Input String for the file name
                .ShowHelp = True 'Add help button
                .FileName = filename 'Set current file name
                .Filter = "Html files (*.html)|*.html|All files|*.*" 'Set files filter
                .FilterIndex = 1 'Set initial filter
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    filename = .FileName 'retreive selected file name
                    'Write the file content from the textbox.
                    fstream = New IO.StreamWriter(filename)
                    ' StreamWriter(path) creates the file or truncates an existing one, and writes
                    ' UTF-8. The dialog has already asked before overwriting.
                    fstream.Write(fmainform.txthtml.Text)
                    fstream.Close() 'Write the text out before saying it is saved
                    fmainform.StatusBarPanel2.Text = "Current work is saved"
                End If
            End With
        Catch theError As Exception
            MessageBox.Show(theError.Message, fmainform.Text)
        Finally
            'If a stream is open then close it.
            If Not fstream Is Nothing Then
                fstream.Close()
            End If
        End Try
    End Sub
End Module
