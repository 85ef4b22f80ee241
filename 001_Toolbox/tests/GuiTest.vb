Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs Toolbox's forms afresh in a folder of its own, as the program runs in the
''' folder it is started in.
''' </summary>
Public MustInherit Class GuiTest
    Implements IDisposable
    Protected ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Protected Shared ReadOnly ShowArgsExe As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(GuiTest).Assembly.Location), "ConsoleApplication1.exe")

    Protected Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "Tools"))
        IO.Directory.SetCurrentDirectory(Folder)
    End Sub

    Protected Shared Function Scratchpad() As Toolbox.frmPad
        Return CType(Toolbox.My.MyProject.Forms.PadMdiFrame.MdiChildren(0), Toolbox.frmPad)
    End Function

    ''' <summary>Raises a control's event the way Windows Forms does, through its On method.</summary>
    Protected Shared Sub Raise(ByVal target As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>Answers the next modal dialog, a message box or a file dialog, with result.</summary>
    Protected Shared Sub Answer(ByVal result As DialogResult)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       f.DialogResult = result
                                       Exit For
                                   End If
                               Next f
                           End Sub
        t.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        With Toolbox.My.MyProject.Forms
            .frmLog = Nothing
            .frmTB = Nothing
            .PadMdiFrame = Nothing
        End With
        IO.Directory.SetCurrentDirectory(IO.Path.GetTempPath())
        IO.Directory.Delete(Folder, True)
    End Sub
End Class
