'
' Title:	Error reporting
' Module:	ErrorReporting.vb
' Purpose:	Display error to user.
'

Public Class ErrorReporting
    ''' <summary>
    ''' Pad form that receives error text. It stays Nothing when setup neither finds nor creates
    ''' one, and Display then falls back to a message box.
    ''' </summary>
    Private _err As frmPad = Nothing

#Region "Construction"
    Private Sub ErrorSetup()
        Dim mdi As PadMdiFrame = Nothing

        ' Find error window on parent form
        mdi = My.Forms.PadMdiFrame
        ' Only the first MDI child is checked; a Scratchpad there receives the errors.
        If mdi.MdiChildren.Length > 0 AndAlso mdi.MdiChildren(0).Text = "Scratchpad" Then
            ' The cast expects that first child to be a frmPad whenever its title is Scratchpad.
            _err = CType(mdi.MdiChildren(0), frmPad)
        End If

        ' If not present, try to instantiate
        If _err Is Nothing Then
            _err = New frmPad
            If _err Is Nothing Then Exit Sub
            With _err
                ' A pad created here gets no MDI parent, so Display shows it as its own window;
                ' its title-bar buttons are removed.
                .ControlBox = False
                .Tag = New PadInfo(False)
                .Text = "Error report"
            End With
        End If
    End Sub

    Public Sub New()
        ErrorSetup()
    End Sub
#End Region

#Region "Formatting"
    'Format message with optional label
    Private Function Format(ByRef e As ErrObject, ByRef t As String) As String
        ' Builds "number: description" and then the label, each on its own line. With no error and
        ' an empty label the result is an empty string.
        Dim txt As String = ""
        If e Is Nothing Then
            If t <> "" Then txt = t & ControlChars.NewLine
        Else
            txt = e.Number & ": " & e.Description & ControlChars.NewLine
            If t <> "" Then txt = txt & t & ControlChars.NewLine
        End If
        Return txt
    End Function
#End Region

#Region "Display error"
    Public Sub Display(ByRef e As Exception, ByVal t As String)
        ' Static, so the setup warning survives between calls on this instance. It prefixes only
        ' the first message-box report and is then cleared.
        Static emsg As String = "Error reporting system not setup."
        Dim txt As String = ""

        If e Is Nothing Then
            txt = t & ControlChars.NewLine
        Else
            ' ToString gives the exception type, message and stack trace, and the label follows on
            ' its own line.
            txt = e.ToString() & ControlChars.NewLine & t & ControlChars.NewLine
        End If

        If txt = "" Then Exit Sub
        If _err Is Nothing Then
            If emsg <> "" Then txt = emsg & ControlChars.NewLine & txt
            MsgBox(txt)
            emsg = ""
        Else
            With _err
                .rtxBox.AppendText(txt)
                .BringToFront()
                ' A pad inside an MDI frame is brought up by showing that frame; a standalone pad
                ' is shown directly.
                If .MdiParent Is Nothing Then
                    .Show()
                Else
                    .ParentForm.Show()
                End If
            End With
        End If
    End Sub
#End Region
End Class
