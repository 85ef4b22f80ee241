<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtx = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'rtx
        '
        Me.rtx.BackColor = System.Drawing.SystemColors.HighlightText
        Me.rtx.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtx.CausesValidation = False
        Me.rtx.Location = New System.Drawing.Point(0, 0)
        Me.rtx.Name = "rtx"
        Me.rtx.Size = New System.Drawing.Size(300, 464)
        Me.rtx.TabIndex = 0
        Me.rtx.Text = ""
        '
        'frmLog
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 465)
        Me.Controls.Add(Me.rtx)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmLog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Log form"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtx As System.Windows.Forms.RichTextBox
End Class
