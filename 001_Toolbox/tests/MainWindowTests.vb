Imports Toolbox

''' <summary>
''' Drives frmTB through its controls and raised events, with tool files written into the test's own
''' Tools folder.
''' </summary>
Public Class MainWindowTests
    Inherits GuiTest

    ''' <summary>
    ''' The default form instance; GuiTest's Dispose clears it, so each test gets a new window.
    ''' </summary>
    Private ReadOnly Tb As frmTB = Toolbox.My.MyProject.Forms.frmTB

    ''' <summary>
    ''' Tools come as name and content pairs, with "|" written as a line break; an odd count indexes
    ''' past the end. The files must exist before Show, because loading lists the folder.
    ''' </summary>
    Private Sub Start(ByVal ParamArray tools() As String)
        For i As Integer = 0 To tools.Length - 1 Step 2
            IO.File.WriteAllText("Tools/" & tools(i), tools(i + 1).Replace("|", vbCrLf))
        Next i
        Tb.Show()
    End Sub

    Private Sub Run(ByVal tool As String, ByVal args As String)
        ' An unknown name gives index -1, which clears the selection so that Run does nothing.
        Tb.lstTools.SelectedIndex = Tb.lstTools.FindStringExact(tool)
        Tb.rtxArgs.Text = args
        Tb.btnRun.PerformClick()
    End Sub

    <Fact>
    Public Sub Start_PutsArgumentsInTheBox_ListsTheTools_AndOpensTheScratchpad()
        Start("ShowArgs.ini", "tool=x|", "Plain.exe", "")
        ' The runner's first command-line argument must appear among the box's lines.
        Assert.Contains(Environment.GetCommandLineArgs()(1), Tb.rtxArgs.Lines)
        Assert.False(Tb.btnDebug.Visible)
        ' An .ini tool is listed without its extension, while a program keeps its own.
        Assert.Equal({"Plain.exe", "ShowArgs"}, Tb.lstTools.Items.Cast(Of ItemData).Select(Function(t) t.Name).OrderBy(Function(n) n))
        Assert.Equal(Folder, Tb.txtFolder.Text)
        Assert.True(Toolbox.My.MyProject.Forms.PadMdiFrame.Visible)
        Assert.Equal("Scratchpad", Scratchpad.Text)
    End Sub

    <Fact>
    Public Sub SelectingATool_ShowsItsHelpAndArgs()
        Start("ShowArgs.ini", "[Toolbox]|tool=x|args=first|file=two words|[Help]|Prints its arguments.|[Other]|args=no|")
        Tb.lstTools.SelectedIndex = 0
        Assert.Equal("Prints its arguments.", Tb.rtxHelp.Text.Trim)
        ' Only the Toolbox section's args count; the value with a space comes back quoted,
        ' followed by an empty line.
        Assert.Equal({"first", """two words""", ""}, Tb.rtxArgs.Lines)
    End Sub

    <Fact>
    Public Sub RedirectionButtons_ChangeTheWholeLine_OrOnlyTheSelectionOfSeveral()
        Start()
        Tb.rtxArgs.Text = "out.txt"
        Tb.btnOut.PerformClick()
        ' With no selection the button changes the whole line: plain, then ">", then ">>"; the
        ' input button on a ">>" line gives the plain name back.
        Assert.Equal(">out.txt", Tb.rtxArgs.Text)
        Tb.btnOut.PerformClick()
        Assert.Equal(">>out.txt", Tb.rtxArgs.Text)
        Tb.btnIn.PerformClick()
        Assert.Equal("out.txt", Tb.rtxArgs.Text)

        Tb.rtxArgs.Text = "a" & vbLf & "in.txt"
        ' The selection covers only "in.txt" on the second line, so only that line gets "<".
        Tb.rtxArgs.Select(2, 6)
        Tb.btnIn.PerformClick()
        Assert.Equal("a" & vbLf & "<in.txt", Tb.rtxArgs.Text)
    End Sub

    <Fact>
    Public Sub Run_WritesThenAppendsTheOutputInTheWorkingFolder()
        Start("ShowArgs.ini", "tool=" & ShowArgsExe)
        Dim work As String = IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "work")).FullName
        Tb.txtFolder.Text = work
        ' ShowArgs writes its working folder and numbers each argument, so the quoted pair arrives
        ' as one argument.
        Run("ShowArgs", "first" & vbLf & """two words""" & vbLf & ">""out.txt""")
        Dim out As String = IO.File.ReadAllText(IO.Path.Combine(work, "out.txt"))
        Assert.Contains(work & Environment.NewLine, out)
        Assert.Contains("    1. first" & Environment.NewLine & "    2. two words" & Environment.NewLine, out)

        ' With no arguments the second run appends its output, which has an empty list after
        ' "arguments:".
        Run("ShowArgs", ">>out.txt")
        Dim both As String = IO.File.ReadAllText(IO.Path.Combine(work, "out.txt"))
        Assert.StartsWith(out, both)
        Assert.Contains("arguments:" & Environment.NewLine & Environment.NewLine, both.Substring(out.Length))
    End Sub

    <Fact>
    Public Sub Run_FeedsTheInputFile_StartsAPlainProgram_AndReportsAToolThatCannotStart()
        ' A copy placed as Plain.exe is run directly, without an .ini.
        IO.File.Copy(ShowArgsExe, "Tools/Plain.exe")
        ' cat copies its input to its output; Broken.ini has no tool line, so starting it fails
        ' and is reported.
        Start("Cat.ini", "tool=/bin/cat", "Broken.ini", "args=x")
        IO.File.WriteAllText("my in.txt", "hello")
        Run("Cat", "<""my in.txt""" & vbLf & ">copy.txt")
        Assert.Equal("hello", IO.File.ReadAllText("copy.txt"))

        Run("Plain.exe", "alone" & vbLf & ">plain.txt")
        Assert.Contains("    1. alone", IO.File.ReadAllText("plain.txt"))

        Run("Broken", "")
        Assert.Contains("Run Broken", Scratchpad.rtxBox.Text)

        Dim before As String = Scratchpad.rtxBox.Text
        ' With nothing selected, Run must neither start anything nor report anything.
        Tb.lstTools.SelectedIndex = -1
        Tb.btnRun.PerformClick()
        Assert.Equal(before, Scratchpad.rtxBox.Text)
    End Sub

    <Fact>
    Public Sub DebugLog_ShowsAFileDroppedOntoTheArguments()
        Start()
        Tb.btnDebug.Visible = True ' as the -d argument does
        Tb.btnDebug.PerformClick()
        Assert.True(Toolbox.My.MyProject.Forms.frmLog.Visible)
        Assert.Same(Tb, Toolbox.My.MyProject.Forms.frmLog.Owner)

        Tb.rtxArgs.Text = ""
        ' A file drop whose path contains a space, offering every effect.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {"/x/a b.txt"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Raise(Tb.rtxArgs, "OnDragEnter", e)
        Raise(Tb.rtxArgs, "OnDragOver", e)
        Raise(Tb.rtxArgs, "OnDragDrop", e)
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        ' The dropped path lands in the box unquoted, followed by an empty line.
        Assert.Equal({"/x/a b.txt", ""}, Tb.rtxArgs.Lines)
        Assert.Contains("Toolbox DragEnter", Toolbox.My.MyProject.Forms.frmLog.rtx.Text)

        ' The Scratchpad's box reports to the same Mouse, so its DragLeave closes the log.
        Raise(Scratchpad.rtxBox, "OnDragLeave", EventArgs.Empty)
        Assert.EndsWith("DragLeave", Toolbox.My.MyProject.Forms.frmLog.rtx.Text)
    End Sub

    <Fact>
    Public Sub MouseMovePastTheTextWithASelection_KeepsTheIBeam()
        Start()
        Tb.rtxArgs.Text = "ab"
        Tb.rtxArgs.Select(0, 2)
        ' The point lies well past the end of the two selected letters.
        Raise(Tb.rtxArgs, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 300, 150, 0))
        Assert.Equal(Cursors.IBeam, Tb.rtxArgs.Cursor)
    End Sub

    <Fact>
    Public Sub F1_WithNoBrowserRegistered_IsReportedInTheScratchpad()
        Start("ShowArgs.ini", "tool=x")
        ' The event is raised on the form itself; without a registered browser, each page path
        ' ends up in the Scratchpad.
        Raise(Tb, "OnKeyUp", New KeyEventArgs(Keys.F1))
        Assert.Contains("ToolboxHelp\index.htm", Scratchpad.rtxBox.Text)
        Tb.lstTools.SelectedIndex = 0
        Raise(Tb, "OnKeyUp", New KeyEventArgs(Keys.F1))
        Assert.Contains("ToolHelp\ShowArgs.htm", Scratchpad.rtxBox.Text)
    End Sub

    <Fact>
    Public Sub PadsButton_ShowsTheHiddenFrame_FolderButtonCancelledKeepsTheFolder()
        Start()
        Toolbox.My.MyProject.Forms.PadMdiFrame.Hide()
        Tb.btnPads.PerformClick()
        Assert.True(Toolbox.My.MyProject.Forms.PadMdiFrame.Visible)

        ' The answer is queued before the click, because the folder dialog blocks until it is
        ' closed.
        Answer(DialogResult.Cancel)
        Tb.btnFolder.PerformClick()
        Assert.Equal(Folder, Tb.txtFolder.Text)
    End Sub
End Class
