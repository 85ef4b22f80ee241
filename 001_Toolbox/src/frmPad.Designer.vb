Option Strict On
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPad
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
        Me.rtxBox = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'rtxBox
        '
        Me.rtxBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxBox.Location = New System.Drawing.Point(0, 0)
        Me.rtxBox.Margin = New System.Windows.Forms.Padding(10)
        Me.rtxBox.Name = "rtxBox"
        Me.rtxBox.ShowSelectionMargin = True
        Me.rtxBox.Size = New System.Drawing.Size(354, 338)
        Me.rtxBox.TabIndex = 0
        Me.rtxBox.Tag = ""
        Me.rtxBox.Text = ""
        '
        'frmPad
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 340)
        Me.Controls.Add(Me.rtxBox)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-20, -10)
        Me.Name = "frmPad"
        Me.ShowInTaskbar = False
        Me.Text = "Scratchpad"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtxBox As System.Windows.Forms.RichTextBox
End Class
