''' <summary>
''' Traces mouse, keyboard, focus and drag-and-drop events from RichTextBox controls whose handlers
''' call into it, writing short tokens into an optional report box. Moves set an arrow cursor over
''' selected text, a left press there arms a drag, and a later move runs DoDragDrop with the
''' selection while _dragging holds the source state. DragEnter and DragOver choose copy or move
''' from that state and the Ctrl key, and DragDrop moves text within its source or splices the data
''' into the target. Focus gained on a non-empty box stores its state, which the next press restores
''' and a key release drops.
''' </summary>
Public Class Mouse
    ''' <summary>
    ''' Effect chosen on DragEnter from the drag origin and data format; DragOver refines it.
    ''' </summary>
    Private _dropMode As Integer = DragDropEffects.None
    ''' <summary>
    ''' Effect last returned by DragOver; DragDrop reads it to choose between an in-place move and
    ''' an insert.
    ''' </summary>
    Private _currentDropMode As Integer = DragDropEffects.None
    Private Const _Margin As Integer = 10 'size of selection margin
    ''' <summary>
    ''' Set only while DoDragDrop runs from MouseMove; Nothing tells DragEnter that the drag came
    ''' from elsewhere.
    ''' </summary>
    Private _dragging As RichState = Nothing 'will contain the moving text
    ''' <summary>
    ''' Line-feed separated item indices, read by ClearSource.
    ''' </summary>
    Private _items As String = "" 'for source listbox to remove
    ''' <summary>
    ''' 0 when idle; MouseDown sets 1 to arm a drag and MouseMove counts it up toward _Threshold.
    ''' </summary>
    Private _dragStart As Integer = 0
    Private Const _Threshold As Integer = 2
    ''' <summary>
    ''' State saved on GotFocus, pending until the next mouse press restores it or a key release
    ''' drops it.
    ''' </summary>
    Private _gettingfocus As RichState = Nothing
    Private Const _Move As String = "."
    Private Const _Over As String = "!"
    Private Const _KeyDown As String = "D"
    Private Const _KeyPress As String = "P"
    Private Const _KeyUp As String = "U"

    Private _report As RichTextBox = Nothing
    Public WriteOnly Property ReportTo() As RichTextBox
        Set(ByVal value As RichTextBox)
            _report = value
        End Set
    End Property

    ''' <summary>
    ''' Appends to the report box if one is set. Runs of the frequent tokens are capped at four, a
    ''' key-press token does not lengthen a run, and any other value resets it; six move tokens then
    ''' "Up, " write "....Up, ".
    ''' </summary>
    Public WriteOnly Property Report() As String
        Set(ByVal value As String)
            Static count As Integer = 0
            If _report Is Nothing Then Exit Property
            If (value = _Move _
            Or value = _Over _
            Or value = _KeyDown _
            Or value = _KeyPress _
            ) Then
                If count >= 4 Then Exit Property
                If value <> _KeyPress Then count += 1
            Else
                count = 0
            End If
            _report.AppendText(value)
        End Set
    End Property

    ''' <summary>
    ''' True while state stored by GotFocus waits for the next mouse press.
    ''' </summary>
    Public ReadOnly Property GettingFocus() As Boolean
        Get
            Return Not _gettingfocus Is Nothing
        End Get
    End Property

    ''' <summary>
    ''' With no drag from MouseMove in progress, the drop is offered as a copy whatever the data;
    ''' for such a drag, file lists copy, text moves and anything else is refused.
    ''' </summary>
    Public Sub DragEnter(ByRef a As String, ByRef e As DragEventArgs)
        Report = ControlChars.Lf & a & " DragEnter, "
        If _dragging Is Nothing Then
            _dropMode = DragDropEffects.Copy
        Else
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                _dropMode = DragDropEffects.Copy
            ElseIf e.Data.GetDataPresent(DataFormats.Text) Then
                _dropMode = DragDropEffects.Move
            Else
                Report = " None, "
                _dropMode = DragDropEffects.None
            End If
        End If
    End Sub

    Public Sub DragLeave()
        Report = "DragLeave"
    End Sub

    ''' <summary>
    ''' Runs on each pointer movement during a drag and keeps its answer in _currentDropMode for
    ''' DragDrop.
    ''' </summary>
    Public Function DragOver()
        Report = _Over
        _currentDropMode = _dropMode
        ' Only an internal text drag is a move, and Ctrl turns it into a copy. The caller casts the
        ' mode back to DragDropEffects.
        If (_dropMode = DragDropEffects.Move) Then
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                _currentDropMode = DragDropEffects.Copy
            Else
                _currentDropMode = DragDropEffects.Move
            End If
        End If
        Return _currentDropMode
    End Function

    ''' <summary>
    ''' Moving text back into its own source box is left to the stored RichState at the caret. Other
    ''' drops replace the selection and select the inserted data: Text "abcdef", start 2, length 2
    ''' and data "XY" give "abXYef" with "XY" selected.
    ''' </summary>
    Public Sub DragDrop(ByRef rtx As RichTextBox, ByRef e As DragEventArgs)
        Report = ControlChars.Lf & "Drop, "
        If _currentDropMode = DragDropEffects.Move AndAlso _dragging IsNot Nothing Then
            If Object.ReferenceEquals(rtx, _dragging.Source) Then
                _dragging.InplaceMove(rtx.SelectionStart)
                Return
            End If
        End If
        With rtx
            Dim sdata As String = FetchData(e), sfirst As String, slast As String
            sfirst = .Text.Substring(0, .SelectionStart)
            slast = .Text.Substring(sfirst.Length + .SelectionLength)
            .Text = sfirst & sdata & slast
            .Select(sfirst.Length, sdata.Length)
            Report = If(_currentDropMode = DragDropEffects.Copy, " Copy", " Move")
        End With
    End Sub

    ''' <summary>
    ''' File drops give each path followed by a newline, text drops the text, other formats an empty
    ''' string.
    ''' </summary>
    Private Function FetchData(ByRef e As DragEventArgs) As String
        Dim sx As String = ""
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim filen As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For Each f As String In filen
                sx &= f & ControlChars.NewLine
            Next
        ElseIf e.Data.GetDataPresent(DataFormats.Text) Then
            sx = CStr(e.Data.GetData(DataFormats.Text))
        End If
        Return sx
    End Function

    Public Sub KeyDown(ByVal rtx As RichTextBox, ByRef e As KeyEventArgs)
        Report = _KeyDown
    End Sub

    Public Sub KeyPress(ByVal rtx As RichTextBox, ByRef e As KeyPressEventArgs)
        Report = _KeyPress
    End Sub

    Public Sub KeyUp(ByVal rtx As RichTextBox, ByRef e As KeyEventArgs)
        Report = _KeyUp
        ' A key release drops stored focus state, so the next press no longer restores it.
        If _gettingfocus IsNot Nothing Then
            _gettingfocus = Nothing
        End If
    End Sub

    Public Sub MouseEnter(ByRef rtx As RichTextBox, ByRef a As String)
        Report = ControlChars.Lf & a & " MouseEnter, "
    End Sub

    Public Sub MouseLeave()
        Report = "MouseLeave"
    End Sub

    Public Sub MouseMove(ByRef rtx As RichTextBox, ByRef e As MouseEventArgs)
        Report = _Move

        With rtx
            ' CInt(True) is -1, all bits set, so the And keeps _dragStart when the cursor is the
            ' arrow and gives 0 otherwise. Armed at 1, the first move makes it 2 and the second
            ' starts the drag.
            If (_dragStart And CInt(.Cursor = Cursors.Arrow)) <> 0 Then
                If _dragStart < _Threshold Then
                    _dragStart += 1
                Else
                    _dragging = New RichState(rtx)
                    _dragStart = 0
                    ' DoDragDrop returns after the drop ends; a Move result means the text went
                    ' elsewhere and is deleted from the source.
                    Dim a As DragDropEffects = .DoDragDrop(
                    .SelectedText, DragDropEffects.All)
                    If a = DragDropEffects.Move Then
                        _dragging.DeleteText()
                    End If
                    Select Case a
                        Case DragDropEffects.Copy
                            Report = "DragDrop terminated copy"
                        Case DragDropEffects.Move
                            Report = "DragDrop terminated move"
                        Case DragDropEffects.None
                            Report = "DragDrop terminated none"
                    End Select
                    ' Restore the selection saved before the drag; clearing _dragging makes later
                    ' drags count as external.
                    rtx.SelectionStart = _dragging.SelectionStart
                    rtx.SelectionLength = _dragging.SelectionLength
                    _dragging = Nothing
                End If
                Return
            End If
            Dim dmargin As Integer = 0
            If .ShowSelectionMargin Then dmargin = _Margin
            If .SelectionLength > 0 Then 'cursor change?
                Dim dchari As Integer = .GetCharIndexFromPosition(e.Location)
                If e.Location.X < dmargin Then
                    .Cursor = Cursors.Hand
                Else
                    ' The arrow, which MouseDown needs to arm a drag, shows only over a selected
                    ' character other than a line feed; start 5 and length 3 qualify indices 5 to
                    ' 7.
                    If dchari >= .SelectionStart And dchari <=
                        (.SelectionStart + .SelectionLength - 1) _
                    AndAlso .Text.Substring(dchari, 1) <> ControlChars.Lf Then
                        .Cursor = Cursors.Arrow
                    Else
                        .Cursor = Cursors.IBeam
                    End If
                End If
            Else
                If e.Location.X < dmargin Then
                    .Cursor = Cursors.Hand
                Else
                    .Cursor = Cursors.IBeam
                End If
            End If
        End With
    End Sub

    Public Sub MouseDown(ByRef rtx As RichTextBox, ByRef e As MouseEventArgs)
        Static Ldown As String = "Ldown, "
        Static Rdown As String = "Rdown, "

        Select Case e.Button
            Case MouseButtons.Left
                Report = Ldown
            Case MouseButtons.Right
                Report = Rdown
        End Select

        With rtx
            ' A press after a focus change restores the stored state and does not arm a drag.
            If _gettingfocus IsNot Nothing Then
                _gettingfocus.Restore(rtx)
                _gettingfocus = Nothing
            ElseIf (.Cursor = Cursors.Arrow _
            And e.Button = MouseButtons.Left) Then 'moving text
                _dragStart = 1 'need to disambiguate drag/click
            End If
        End With
    End Sub

    Public Sub MouseUp()
        Report = "Up, "
        ' A release before the threshold disarms the drag.
        _dragStart = 0
    End Sub

    ''' <summary>
    ''' Only a box holding text stores its state; the traced name defaults to the control's Name.
    ''' </summary>
    Public Sub GotFocus(ByRef rtx As RichTextBox, _
    Optional ByVal name As String = Nothing)
        Dim s As String = ""
        If rtx.TextLength > 0 Then
            s = "+text"
            _gettingfocus = New RichState(rtx)
            _gettingfocus.Store()
        End If
        If name Is Nothing Then name = rtx.Name
        Report = ControlChars.Lf & _
        name & s & " Focus, "
    End Sub

    ''' <summary>
    ''' Each removal shifts later items down one, so the running offset toff is subtracted, which
    ''' holds only for ascending indices: "2", Lf, "5" removes item 2 and then item 4, the old item
    ''' 5. An empty list removes nothing.
    ''' </summary>
    Private Sub ClearSource(ByRef src As ListBox)
        With src
            Dim toff As Integer = 0
            Dim ifrom As Integer = 0
            Dim ito As Integer = 0
            While ito > -1
                ito = _items.IndexOf(ControlChars.Lf, ifrom)
                If ito < 0 Then Exit While
                .Items.RemoveAt(CInt(_items.Substring(ifrom, ito - ifrom)) - toff)
                ifrom = ito + 1
                toff += 1
            End While

            ' The last index has no trailing line feed, so it is handled after the loop.
            If ifrom < _items.Length Then
                .Items.RemoveAt(CInt(_items.Substring(ifrom)) - toff)
            End If
        End With
    End Sub
End Class
