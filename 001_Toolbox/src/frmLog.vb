''' <summary>
''' A log window that cancels every close request unless its owner is closing. On resize it keeps
''' rtx at the top-left, sized to the form minus fixed margins.
''' </summary>
Public Class frmLog
    Inherits Form

    Private Sub frmLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' can't close a child unless the parent is closing
        If e.CloseReason = CloseReason.FormOwnerClosing Then
            Me.Close()
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub frmLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        With rtx
            .Top = 0
            .Left = 0
            .Width = Me.Width - 6
            .Height = Me.Height - 28
        End With
    End Sub
End Class
