''' <summary>
''' Hosts the text pads as MDI children: loading the frame opens the Scratchpad, and the Open menu
''' adds a pad for each chosen file. Each pad carries its PadInfo in Tag, which OpenPad fills from
''' the file and SaveFile later reads for the path, the scratch flag and the changed mark. SaveFile
''' writes the active pad as rich text or plain text by the file's extension, and asks for a path
''' when the pad has none. Cut, Copy and Paste act on the box of whichever child is active, found
''' through ActiveBox.
''' </summary>
Public Class PadMdiFrame

    Private Sub PadMdiFrame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The Scratchpad must be the first child: ErrorReporting looks for it as MdiChildren(0).
        OpenPad(New PadInfo())
    End Sub

    Public Sub OpenPad(ByVal info As PadInfo)
        Dim pad As New frmPad
        With pad
            .Tag = info
            .MdiParent = Me
            ' A missing file opens an empty pad, and its path stays in Tag so that the first save
            ' creates the file.
            If My.Computer.FileSystem.FileExists(info.Path) Then .rtxBox.Text = ReadFile(info.Path)
            ' Loading the text marked the pad changed; the Scratchpad keeps its designer title.
            info.Changed = False
            If Not info.Scratch Then .Text = info.Name
            .Show()
        End With
    End Sub

    Public Sub SaveFile()
        ' With no active child the cast yields Nothing, and the save stops.
        Dim pad As frmPad = CType(ActiveMdiChild, frmPad)
        If pad Is Nothing Then Exit Sub
        With CType(pad.Tag, PadInfo)
            If .Path = "" Then .Path = GetSavePath("", True)
            ' If the path is still empty, nothing is written and the pad keeps its changed mark.
            If .Path = "" Then Exit Sub
            ' The Scratchpad's folder may have been deleted since the pad opened, so it is
            ' recreated before the write; creating an existing folder has no effect.
            If .Scratch Then My.Computer.FileSystem.CreateDirectory(GetTmpPath(True))
            ' The extension is lower-cased, so "NOTES.RTF" is also saved as rich text; any other
            ' extension, or none, saves only the box's plain text.
            If LCase(IO.Path.GetExtension(.Path)) = ".rtf" Then
                pad.rtxBox.SaveFile(.Path, RichTextBoxStreamType.RichText)
            Else
                IO.File.WriteAllText(.Path, pad.rtxBox.Text)
            End If
            ' Clearing the mark restores the plain title, as a changed pad shows "*notes.txt*" and
            ' a saved one shows "notes.txt".
            .Changed = False
            If Not .Scratch Then pad.Text = .Name
        End With
    End Sub

    Private Function ActiveBox() As RichTextBox
        Return CType(FindControlByName(ActiveMdiChild, "rtxBox"), RichTextBox)
    End Function

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim path As String = GetOpenPath(My.Computer.FileSystem.CurrentDirectory, True)
        ' An empty path means no file was chosen, and no pad opens.
        If path <> "" Then OpenPad(New PadInfo(path))
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveFile()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        PadEdit.Cut(ActiveBox())
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        PadEdit.Copy(ActiveBox())
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        PadEdit.Paste(ActiveBox())
    End Sub
End Class
