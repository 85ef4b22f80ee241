' Clipboard helpers for a RichTextBox: copy and cut need a non-empty selection, and paste needs
' text on the clipboard.
Option Strict On
Module PadEdit
    Public Sub Copy(ByRef tb As RichTextBox)
        If tb.SelectionLength > 0 Then tb.Copy()
    End Sub

    Public Sub Cut(ByRef tb As RichTextBox)
        If tb.SelectionLength > 0 Then tb.Cut()
    End Sub

    Public Sub Paste(ByRef tb As RichTextBox)
        Dim iData As IDataObject
        iData = Clipboard.GetDataObject()
        If iData.GetDataPresent(DataFormats.Text) Then _
        tb.Paste()
    End Sub
End Module
