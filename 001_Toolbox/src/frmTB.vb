''' <summary>
''' Main window that lists the programs found in the tools folder, shows each one's help and default
''' arguments, and runs the selected one. On load it puts the command line into the arguments box,
''' sets the working folder to the current directory, then opens the pad frame before creating
''' ErrorReporting. Run reads the arguments box line by line, separating arguments from "&lt;",
''' "&gt;" and "&gt;&gt;" redirections, and starts the tool in the working folder with its standard
''' streams wired to those files. Every event of the arguments box is passed to the shared Mouse in
''' MH, which logs to the debug window once btnDebug points it there.
''' </summary>
Public Class frmTB
    ' The one Mouse that every text box reports to; frmPad and RichState reach it as frmTB.MH.
    Friend MH As New Mouse
    ''' <summary>
    ''' Stays Nothing until Load has run; the F1 and Run handlers rely on it being set by then.
    ''' </summary>
    Private ER As ErrorReporting = Nothing

    Private Sub frmTB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim s As String = ""
        GetCommandLineArgs(s)
        rtxArgs.Text = s
        txtFolder.Text = My.Computer.FileSystem.CurrentDirectory
        Dim folder As String = GetToolsPath(True)
        For Each f As String In FindFiles(folder)
            ' The folder and file name are joined with no separator, so the folder string must
            ' already end with one.
            lstTools.Items.Add(New ItemData(folder & f, f))
        Next f
        ' ErrorReporting reports to the frame's first child, the Scratchpad, made when the frame loads.
        PadMdiFrame.Show()
        ER = New ErrorReporting
    End Sub

    Private Sub frmTB_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode <> Keys.F1 Then Exit Sub
        Dim page As String
        If lstTools.SelectedItem Is Nothing Then
            ' With no tool selected, F1 opens the general help index instead of a tool's page.
            page = GetHelpPath(True) & "index.htm"
        Else
            ' The page is named after the tool's display name, so ShowArgs.ini asks for
            ' ShowArgs.htm in the tool help folder.
            page = GetToolHelpPath(True) & CType(lstTools.SelectedItem, ItemData).Name & ".htm"
        End If
        Dim browser As String = GetBrowser(lstTools)
        ' A missing browser is reported with the page's path rather than attempting a start.
        If browser = "" Then
            ER.Display(Nothing, "No browser is registered to show " & page)
            Exit Sub
        End If
        Try
            ' Quoting keeps a page path that contains spaces as a single browser argument.
            Process.Start(browser, Quoted(page))
        Catch ex As Exception
            ER.Display(ex, page)
        End Try
    End Sub

    Private Sub lstTools_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTools.SelectedIndexChanged
        ' Clearing the selection also raises this event; returning keeps the last tool's help and
        ' arguments on screen.
        If lstTools.SelectedItem Is Nothing Then Exit Sub
        With CType(lstTools.SelectedItem, ItemData)
            rtxHelp.Text = .Help
            ' Selecting a tool replaces whatever had been typed in the arguments box.
            rtxArgs.Text = .Args
        End With
    End Sub

    Private Sub btnOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOut.Click
        AddRedirection(rtxArgs, ">")
    End Sub

    Private Sub btnIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIn.Click
        AddRedirection(rtxArgs, "<")
    End Sub

    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        Dim folder As String = GetFolder(txtFolder.Text)
        If folder <> "" Then txtFolder.Text = folder
    End Sub

    ''' <summary>
    ''' A redirection's file name, unquoted, with a relative name taken in the working folder.
    ''' </summary>
    Private Function InFolder(ByVal name As String) As String
        ' Path.Combine returns a rooted name unchanged, so only relative names land in the working
        ' folder, e.g. folder C:\w and line text ' "out.txt"' give C:\w\out.txt.
        Return IO.Path.Combine(txtFolder.Text, name.Trim.Trim(CChar(quote)))
    End Function

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        If lstTools.SelectedItem Is Nothing Then Exit Sub
        Dim args As String = "", fout As String = "", fin As String = ""
        Dim append As Boolean = False
        For Each ln As String In rtxArgs.Lines
            ' ">>" must be tested before ">", since a ">>" line also starts with ">"; a later
            ' output line replaces an earlier one along with its append choice.
            If ln.StartsWith(">>") Then
                ' Mid counts from 1, so Mid(ln, 3) drops both ">" characters.
                fout = InFolder(Mid(ln, 3))
                append = True
            ElseIf ln.StartsWith(">") Then
                fout = InFolder(Mid(ln, 2))
                append = False
            ElseIf ln.StartsWith("<") Then
                fin = InFolder(Mid(ln, 2))
            ElseIf ln.Trim <> "" Then
                ' Lines are joined with one space and kept as typed, so the lines first and "two
                ' words" become the argument string first "two words".
                args = If(args = "", ln, args & " " & ln)
            End If
        Next ln
        With CType(lstTools.SelectedItem, ItemData)
            Try
                Dim psi As New ProcessStartInfo(.Tool, args)
                psi.WorkingDirectory = txtFolder.Text
                ' Standard streams can only be redirected when the shell does not start the
                ' process.
                psi.UseShellExecute = False
                ' Standard input is always closed after the "<" file, so no tool waits on a console.
                psi.RedirectStandardInput = True
                ' Without an output file the tool's output is not captured and nothing is written.
                psi.RedirectStandardOutput = (fout <> "")
                Dim p As Process = Process.Start(psi)
                If fin <> "" Then p.StandardInput.Write(ReadFile(fin))
                p.StandardInput.Close()
                If fout <> "" Then
                    ' Append True adds to an existing file, and False replaces it; ReadToEnd
                    ' returns once the tool closes its output.
                    Using w As New IO.StreamWriter(fout, append)
                        w.Write(p.StandardOutput.ReadToEnd)
                    End Using
                End If
            Catch ex As Exception
                ' A failure to start the tool, to read the input file or to write the output is
                ' reported under "Run " and the tool's name.
                ER.Display(ex, "Run " & .Name)
            End Try
        End With
    End Sub

    Private Sub btnPads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPads.Click
        PadMdiFrame.Show()
        ' BringToFront also raises a frame that is already visible but hidden behind other
        ' windows.
        PadMdiFrame.BringToFront()
    End Sub

    Private Sub btnDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDebug.Click
        With frmLog
            .Owner = Me
            .Show()
            ' From here on, the Mouse writes its event log into the log window's box.
            MH.ReportTo = .rtx
        End With
    End Sub

    Private Sub rtxArgs_DragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles rtxArgs.DragDrop
        MH.DragDrop(rtxArgs, e)
    End Sub

    Private Sub rtxArgs_DragEnter(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles rtxArgs.DragEnter
        ' The parent's caption names the window in the log, e.g. "Toolbox DragEnter".
        MH.DragEnter(CType(sender, RichTextBox).Parent.Text, e)
    End Sub

    Private Sub rtxArgs_DragLeave(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles rtxArgs.DragLeave
        MH.DragLeave()
    End Sub

    Private Sub rtxArgs_DragOver(ByVal sender As Object, ByVal e _
    As System.Windows.Forms.DragEventArgs) Handles rtxArgs.DragOver
        ' The drop effect comes from the Mouse; a dropped file ends with Copy.
        e.Effect = CType(MH.DragOver(), DragDropEffects)
    End Sub

    Private Sub rtxArgs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtxArgs.GotFocus
        MH.GotFocus(CType(sender, RichTextBox), sender.Parent.Text)
    End Sub

    Private Sub rtxArgs_KeyDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtxArgs.KeyDown
        MH.KeyDown(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxArgs_KeyPress(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtxArgs.KeyPress
        MH.KeyPress(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxArgs_KeyUp(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtxArgs.KeyUp
        MH.KeyUp(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxArgs_MouseDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtxArgs.MouseDown
        MH.MouseDown(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxArgs_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtxArgs.MouseEnter
        MH.MouseEnter(CType(sender, RichTextBox), CType(sender, RichTextBox).Parent.Text)
    End Sub

    Private Sub rtxArgs_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtxArgs.MouseLeave
        MH.MouseLeave()
    End Sub

    Private Sub rtxArgs_MouseMove(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtxArgs.MouseMove
        MH.MouseMove(rtxArgs, e)
    End Sub

    Private Sub rtxArgs_MouseUp(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtxArgs.MouseUp
        ' Only releasing the left button reaches the Mouse; other buttons are ignored.
        If e.Button = MouseButtons.Left Then
            MH.MouseUp()
        End If
    End Sub
End Class
