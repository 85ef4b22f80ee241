<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTB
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
        Me.lstTools = New System.Windows.Forms.ListBox
        Me.rtxHelp = New System.Windows.Forms.RichTextBox
        Me.rtxArgs = New System.Windows.Forms.RichTextBox
        Me.btnOut = New System.Windows.Forms.Button
        Me.btnIn = New System.Windows.Forms.Button
        Me.lblFolder = New System.Windows.Forms.Label
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.btnFolder = New System.Windows.Forms.Button
        Me.btnRun = New System.Windows.Forms.Button
        Me.btnPads = New System.Windows.Forms.Button
        Me.btnDebug = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstTools
        '
        Me.lstTools.Location = New System.Drawing.Point(8, 8)
        Me.lstTools.Name = "lstTools"
        Me.lstTools.Size = New System.Drawing.Size(160, 290)
        Me.lstTools.TabIndex = 0
        '
        'rtxHelp
        '
        Me.rtxHelp.BackColor = System.Drawing.SystemColors.Control
        Me.rtxHelp.Location = New System.Drawing.Point(176, 8)
        Me.rtxHelp.Name = "rtxHelp"
        Me.rtxHelp.ReadOnly = True
        Me.rtxHelp.Size = New System.Drawing.Size(376, 120)
        Me.rtxHelp.TabIndex = 1
        Me.rtxHelp.TabStop = False
        Me.rtxHelp.Text = ""
        '
        'rtxArgs
        '
        Me.rtxArgs.AllowDrop = True
        Me.rtxArgs.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxArgs.Location = New System.Drawing.Point(176, 136)
        Me.rtxArgs.Name = "rtxArgs"
        Me.rtxArgs.ShowSelectionMargin = True
        Me.rtxArgs.Size = New System.Drawing.Size(340, 162)
        Me.rtxArgs.TabIndex = 2
        Me.rtxArgs.Text = ""
        '
        'btnOut
        '
        Me.btnOut.Location = New System.Drawing.Point(524, 136)
        Me.btnOut.Name = "btnOut"
        Me.btnOut.Size = New System.Drawing.Size(28, 24)
        Me.btnOut.TabIndex = 3
        Me.btnOut.Text = ">"
        '
        'btnIn
        '
        Me.btnIn.Location = New System.Drawing.Point(524, 166)
        Me.btnIn.Name = "btnIn"
        Me.btnIn.Size = New System.Drawing.Size(28, 24)
        Me.btnIn.TabIndex = 4
        Me.btnIn.Text = "<"
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(8, 312)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Text = "Working folder:"
        '
        'txtFolder
        '
        Me.txtFolder.Location = New System.Drawing.Point(100, 309)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(416, 20)
        Me.txtFolder.TabIndex = 5
        '
        'btnFolder
        '
        Me.btnFolder.Location = New System.Drawing.Point(524, 307)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(28, 24)
        Me.btnFolder.TabIndex = 6
        Me.btnFolder.Text = "..."
        '
        'btnRun
        '
        Me.btnRun.Location = New System.Drawing.Point(8, 340)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(75, 26)
        Me.btnRun.TabIndex = 7
        Me.btnRun.Text = "&Run"
        '
        'btnPads
        '
        Me.btnPads.Location = New System.Drawing.Point(91, 340)
        Me.btnPads.Name = "btnPads"
        Me.btnPads.Size = New System.Drawing.Size(75, 26)
        Me.btnPads.TabIndex = 8
        Me.btnPads.Text = "&Pads"
        '
        'btnDebug
        '
        Me.btnDebug.Location = New System.Drawing.Point(174, 340)
        Me.btnDebug.Name = "btnDebug"
        Me.btnDebug.Size = New System.Drawing.Size(75, 26)
        Me.btnDebug.TabIndex = 9
        Me.btnDebug.Text = "&Debug"
        Me.btnDebug.Visible = False
        '
        'frmTB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 374)
        Me.Controls.Add(Me.lstTools)
        Me.Controls.Add(Me.rtxHelp)
        Me.Controls.Add(Me.rtxArgs)
        Me.Controls.Add(Me.btnOut)
        Me.Controls.Add(Me.btnIn)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.btnFolder)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnPads)
        Me.Controls.Add(Me.btnDebug)
        Me.KeyPreview = True
        Me.Name = "frmTB"
        Me.Text = "Toolbox"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstTools As System.Windows.Forms.ListBox
    Friend WithEvents rtxHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxArgs As System.Windows.Forms.RichTextBox
    Friend WithEvents btnOut As System.Windows.Forms.Button
    Friend WithEvents btnIn As System.Windows.Forms.Button
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnFolder As System.Windows.Forms.Button
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents btnPads As System.Windows.Forms.Button
    Friend WithEvents btnDebug As System.Windows.Forms.Button
End Class
