Imports Toolbox

''' <summary>
''' Drives PadMdiFrame's pads through its menus and methods, with files in the test's own folder.
''' </summary>
Public Class PadFrameTests
    Inherits GuiTest

    Private ReadOnly Frame As PadMdiFrame = Toolbox.My.MyProject.Forms.PadMdiFrame

    ''' <summary>
    ''' The file goes in the current folder, the pad opens by full path, and the newly shown pad is
    ''' the active child.
    ''' </summary>
    Private Function Open(ByVal name As String, ByVal text As String) As frmPad
        IO.File.WriteAllText(name, text)
        Frame.OpenPad(New PadInfo(IO.Path.Combine(Folder, name)))
        Return CType(Frame.ActiveMdiChild, frmPad)
    End Function

    <Fact>
    Public Sub Scratchpad_LoadsItsFile_AndSavingMakesTheMissingTmpFolder()
        ' The Scratchpad file must exist before Show, since loading the frame opens the Scratchpad
        ' and reads it.
        IO.Directory.CreateDirectory("Tmp")
        IO.File.WriteAllText("Tmp/scratchpad.txt", "kept")
        Frame.Show()
        Assert.Equal("Scratchpad", Scratchpad.Text)
        Assert.Equal("kept", Scratchpad.rtxBox.Text)

        ' Removing the folder after loading checks that saving recreates it, while the pad keeps
        ' its designer title.
        IO.Directory.Delete("Tmp", True)
        Dim more As String = String.Join(" ", Enumerable.Repeat("and more", 30))
        Scratchpad.rtxBox.AppendText(more)
        Frame.SaveFile()
        Assert.Equal("kept" & more, IO.File.ReadAllText("Tmp/scratchpad.txt"))
        Assert.Equal("Scratchpad", Scratchpad.Text)
    End Sub

    <Fact>
    Public Sub OpenedFile_IsMarkedWhenChanged_AndSavedAsTextOrRichText()
        Frame.Show()
        For Each name As String In {"notes.txt", "notes.rtf"}
            Dim pad As frmPad = Open(name, "one")
            Assert.Equal(name, pad.Text)
            pad.rtxBox.AppendText(" two")
            ' A change marks the title with stars, and saving removes them.
            Assert.Equal("*" & name & "*", pad.Text)
            Frame.SaveFile()
            Assert.Equal(name, pad.Text)
        Next name
        Assert.Equal("one two", IO.File.ReadAllText("notes.txt"))
        Assert.StartsWith("{\rtf", IO.File.ReadAllText("notes.rtf"))
        Assert.Contains("one two", IO.File.ReadAllText("notes.rtf"))

        Answer(DialogResult.Cancel)
        Frame.OpenToolStripMenuItem.PerformClick()
        ' Cancelling the open dialog adds no pad, leaving the Scratchpad and the two files.
        Assert.Equal(3, Frame.MdiChildren.Length)
    End Sub

    <Fact>
    Public Sub EditMenu_CutsCopiesAndPastesBetweenPads()
        Frame.Show()
        Dim a As frmPad = Open("a.txt", "alpha beta")
        a.rtxBox.Select(0, 5)
        Frame.CopyToolStripMenuItem.PerformClick()
        a.rtxBox.Select(5, 5)
        ' Cutting " beta" replaces the copied "alpha" on the clipboard, so the paste brings "
        ' beta".
        Frame.CutToolStripMenuItem.PerformClick()
        Assert.Equal("alpha", a.rtxBox.Text)

        Scratchpad.Activate()
        Frame.PasteToolStripMenuItem.PerformClick()
        Assert.Equal(" beta", Scratchpad.rtxBox.Text.TrimEnd())
    End Sub

    <Fact>
    Public Sub ErrorsReportedBeforeAnyPadIsOpen_ShowInAPadOfTheirOwn()
        ' Made without the frame, so the report needs a pad of its own, which the test disposes
        ' itself.
        Dim er As New ErrorReporting
        er.Display(Nothing, "lost")
        Dim pad As frmPad = Application.OpenForms.OfType(Of frmPad).Single()
        Assert.Contains("lost", pad.rtxBox.Text)
        pad.Dispose()
    End Sub

    <Fact>
    Public Sub ClosingAChangedPad_CancelKeepsIt_YesSavesIt()
        Frame.Show()
        Dim pad As frmPad = Open("c.txt", "old")
        pad.rtxBox.Text = "new"

        Answer(DialogResult.Cancel)
        ' Cancel keeps the changed pad open and the file unchanged; Yes saves and closes it,
        ' leaving only the Scratchpad.
        pad.Close()
        Assert.False(pad.IsDisposed)
        Assert.Equal("old", IO.File.ReadAllText("c.txt"))

        Answer(DialogResult.Yes)
        pad.Close()
        Assert.Equal("new", IO.File.ReadAllText("c.txt"))
        Assert.Equal(1, Frame.MdiChildren.Length)
    End Sub
End Class
