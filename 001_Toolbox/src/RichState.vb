''' <summary>
''' Captures a RichTextBox's selection so it can later be restored, deleted or moved within the
''' text. The constructor records the selection twice. The first copy is the current selection, used
''' by Restore and InplaceMove and refreshed by Store. The second is a deletion range that
''' DeleteText removes. InplaceMove cuts the selected block and reinserts it at a given character
''' position, reporting the pieces as it goes. It then saves the new selection and turns deletion
''' off, so a DeleteText call after a move does nothing.
''' </summary>
Public Class RichState
    Private _source As RichTextBox = Nothing
    Private _start As Integer = 0
    Private _length As Integer = 0
    ''' <summary>
    ''' Kept apart from _start/_length so Store can change the current selection without changing
    ''' what DeleteText removes. A zero length disables deletion.
    ''' </summary>
    Private _delstart As Integer = 0
    Private _dellength As Integer = 0
    Private _textLength As Integer = 0

    Public Sub New(ByRef rtx As System.Windows.Forms.RichTextBox)
        With rtx
            _source = rtx
            _start = .SelectionStart
            _length = .SelectionLength
            _delstart = .SelectionStart
            _dellength = .SelectionLength
            _textLength = .TextLength
        End With
    End Sub

    Public Sub DeleteText()
        If _dellength > 0 Then
            With _source
                .SelectionStart = _delstart
                .SelectionLength = _dellength
                .SelectedText = ""
                ' After the text is cleared, the caret sits at the old start with length zero, and
                ' that becomes the saved selection.
                _start = .SelectionStart
                _length = .SelectionLength
                _textLength = .TextLength
            End With
        End If
    End Sub


    Public Sub InplaceMove(ByVal where As Integer)
        Dim t As String
        Dim B As String
        Dim p2 As String
        Dim p3 As String

        ' NOTE: this is very convoluted and may not work for all cases.
        ' It is, however, good enough for what I do for now.

        frmTB.MH.Report = "Inplace at: " & where
        If where >= _start And where <= (_start + _length) Then
            _dellength = 0
            Exit Sub
        End If

        With _source
            t = ""
            B = .Text.Substring(_start, _length)

            If where > _start Then
                frmTB.MH.Report = ControlChars.Lf & "later " & .Text
                ' move B later in text
                t = .Text.Substring(0, where)
                p3 = .Text.Substring(where)
                frmTB.MH.Report = ControlChars.Lf & "(1) " & t
                frmTB.MH.Report = ControlChars.Lf & "(2) " & B
                frmTB.MH.Report = ControlChars.Lf & "(3) " & p3 & ControlChars.Lf
                ' Assigning Text replaces the whole content as plain text, so formatting in the
                ' box is not kept.
                .Text = t & B & p3
                .Text = .Text.Substring(0, _start) & .Text.Substring(_start + _length)
            End If
            If where < _start Then
                ' move B earlier in text
                p2 = .Text.Substring(0, _start) & .Text.Substring(_start + _length)
                frmTB.MH.Report = ControlChars.Lf & "earlier " & p2
                t = p2.Substring(0, where)
                p3 = p2.Substring(where)
                frmTB.MH.Report = ControlChars.Lf & "(1) " & t
                frmTB.MH.Report = ControlChars.Lf & "(2) " & B
                frmTB.MH.Report = ControlChars.Lf & "(3) " & p3 & ControlChars.Lf
                .Text = t & B & p3
            End If
            ' A block moved later lies where its own length before t ends.
            _source.Select(If(where > _start, t.Length - _length, t.Length), B.Length)
            ' Saves the moved block as the current selection so Restore returns to it. Clearing
            ' the deletion length stops a later DeleteText from removing it.
            Store()
            _dellength = 0
        End With
    End Sub

    Public Sub Restore(Optional ByRef rtx As System.Windows.Forms.RichTextBox = Nothing)
        ' The saved selection can be applied to another box; with none given, it uses the source
        ' box.
        If rtx Is Nothing Then rtx = _source
        With rtx
            .SelectionStart = _start
            .SelectionLength = _length
        End With
    End Sub

    ''' <summary>
    ''' Refreshes only the current selection and text length. The deletion range keeps the values
    ''' captured at construction.
    ''' </summary>
    Public Sub Store()
        With _source
            _start = .SelectionStart
            _length = .SelectionLength
            _textLength = .TextLength
        End With
    End Sub

    Public ReadOnly Property Source() As RichTextBox
        Get
            Return _source
        End Get
    End Property

    Public ReadOnly Property SelectionStart() As Integer
        Get
            Return _start
        End Get
    End Property

    Public ReadOnly Property SelectionLength() As Integer
        Get
            Return _length
        End Get
    End Property
End Class
