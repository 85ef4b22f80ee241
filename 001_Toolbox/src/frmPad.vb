''' <summary>
''' Pad window holding one RichTextBox, with a PadInfo expected in its Tag. Box events go to the
''' shared frmTB.MH, which traces them and carries out drag-and-drop. The form handles layout,
''' closing and the save prompt, a few Ctrl shortcuts and the changed marker in its title. Text
''' edits mark the PadInfo changed and recheck which scroll bars the box needs.
''' </summary>
Public Class frmPad

    Private Sub frmPad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Lays the box out once at load, as a resize would.
        frmPad_Resize(sender, e)
        rtxBox.AllowDrop = True
        frmTB.MH.Report = ControlChars.Lf & Me.Text & " FormLoaded, "
    End Sub

    Private Sub frmPad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        With rtxBox
            .Top = 0
            .Left = 0
            ' Fill the form apart from small fixed allowances and the height of PadMdiFrame's
            ' status strip.
            .Width = Me.Width - 8
            .Height = Me.Height - _
            PadMdiFrame.StatusStrip.Height - 5
            ScrollBars(rtxBox)
        End With
    End Sub

    Private Sub frmPad_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        ' A non-closeable pad cancels the close and hides the parent form instead, unless its
        ' owner is closing.
        With CType(Me.Tag, PadInfo)
            If .Closeable = False Then
                If e.CloseReason = CloseReason.FormOwnerClosing Then
                    Return
                End If
                e.Cancel = True
                Me.ParentForm.Visible = False
                Return
            End If
            ' When asking is on and the text changed, Yes saves through PadMdiFrame before
            ' closing, No closes without saving, and Cancel keeps the form open.
            If .Ask And .Changed Then
                Select Case MsgBox("The text has changed. Do you want to save it," & _
                ControlChars.NewLine & "or cancel the closure?", MsgBoxStyle.YesNoCancel, _
                .Name)
                    Case MsgBoxResult.Yes
                        PadMdiFrame.SaveFile()
                    Case MsgBoxResult.No
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If
        End With
    End Sub

    Private Sub frmPad_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' F1 is left alone; Ctrl+H hides the parent form and Ctrl+L is only marked handled.
        If e.KeyCode = Keys.F1 Then Exit Sub
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.H
                    e.Handled = True
                    Me.ParentForm.Hide()
                Case Keys.L
                    e.Handled = True
            End Select
        End If
    End Sub

    Private Sub rtxBox_DragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles rtxBox.DragDrop
        frmTB.MH.DragDrop(rtxBox, e)
    End Sub

    Private Sub rtxBox_DragEnter(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles rtxBox.DragEnter
        Dim s As String
        With CType(sender, RichTextBox)
            s = .Parent.Text
        End With
        frmTB.MH.DragEnter(s, e)
    End Sub

    Private Sub rtxBox_DragLeave(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles rtxBox.DragLeave
        frmTB.MH.DragLeave()
    End Sub

    Private Sub rtxBox_DragOver(ByVal sender As Object, ByVal e _
    As System.Windows.Forms.DragEventArgs) Handles rtxBox.DragOver
        ' DragOver returns an untyped value, so it is cast back to an effect.
        e.Effect = CType(frmTB.MH.DragOver(), DragDropEffects)
    End Sub

    Private Sub rtxBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtxBox.GotFocus
        ' The parent's caption is passed as the name to trace.
        frmTB.MH.GotFocus(CType(sender, RichTextBox), sender.Parent.Text)
    End Sub

    Private Sub rtxBox_KeyDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtxBox.KeyDown
        frmTB.MH.KeyDown(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxBox_KeyPress(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtxBox.KeyPress
        frmTB.MH.KeyPress(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxBox_KeyUp(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtxBox.KeyUp
        frmTB.MH.KeyUp(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxBox_MouseDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtxBox.MouseDown
        frmTB.MH.MouseDown(CType(sender, RichTextBox), e)
    End Sub

    Private Sub rtxBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtxBox.MouseEnter
        frmTB.MH.MouseEnter(CType(sender, RichTextBox), CType(sender, RichTextBox).Parent.Text)
    End Sub

    Private Sub rtxBox_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtxBox.MouseLeave
        frmTB.MH.MouseLeave()
    End Sub

    Private Sub rtxBox_MouseMove(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtxBox.MouseMove
        frmTB.MH.MouseMove(rtxBox, e)
    End Sub

    Private Sub rtxBox_MouseUp(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtxBox.MouseUp
        ' Only a left release disarms a pending drag.
        If e.Button = MouseButtons.Left Then
            frmTB.MH.MouseUp()
        End If
    End Sub

    Private Sub rtxBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtxBox.TextChanged
        With CType(Me.Tag, PadInfo)
            ' For the scratch pad Changed stays False, so its title gets no stars.
            .Changed = True
            If .Changed Then Me.Text = "*" & _
            .Name & "*"
        End With
        ScrollBars(CType(sender, RichTextBox))
    End Sub

    ''' <summary>
    ''' Measures the whole text in the box's font: taller than the box forces a vertical bar,
    ''' otherwise both bars show as needed. Texts under two characters keep their current setting.
    ''' </summary>
    Private Sub ScrollBars(ByRef rtx As RichTextBox)
        With rtx
            If .TextLength < 2 Then Return
            Dim g As Graphics = rtx.CreateGraphics()
            Try
                If g.MeasureString(.Text, .Font).Height > .Size.Height Then
                    .ScrollBars = RichTextBoxScrollBars.ForcedVertical
                Else
                    .ScrollBars = RichTextBoxScrollBars.Both
                End If
            Catch ex As Exception
            Finally
                ' A measuring failure leaves the setting as it was, and the graphics object is
                ' released either way.
                g.Dispose()
            End Try
        End With
    End Sub
    
End Class
