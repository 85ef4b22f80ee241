' Shared helpers for a Windows Forms tool launcher. They read text files, show folder, open and
' save dialogs, and build paths to working folders under the current directory. They also quote
' arguments, gather command-line arguments, list file names, edit redirection prefixes in a rich
' text box and find the default web browser command. Every dialog helper returns an empty string
' on Cancel, so callers test for "" rather than handle a result code. The folder helpers build on
' Directory.GetCurrentDirectory, so their results follow any change of the process's current
' directory.
#Region "Imports"

Imports System.IO

#End Region

Module ToolboxMain

    Public Const quote As String = """"

#Region "Core applications"

    ''' <summary>
    ''' The parameter has no declared type. An empty path returns "" without touching the file
    ''' system.
    ''' </summary>
    Public Function ReadFile(ByVal path) As String

        Dim s As String = ""
        If path <> "" Then
            s = My.Computer.FileSystem.ReadAllText(path)
        End If
        Return s
    End Function

#End Region


#Region "File handling"

    ''' <summary>
    ''' Any result other than Cancel, such as OK, returns the selected path. The ByRef argument is
    ''' read but never written back.
    ''' </summary>
    Public Function GetFolder(ByRef path As String) As String
        Dim result As DialogResult

        Dim fbDlg As New System.Windows.Forms.FolderBrowserDialog
        With fbDlg
            .SelectedPath = path
            .ShowNewFolderButton = True
            result = .ShowDialog
            If (result = Windows.Forms.DialogResult.Cancel) Then
                Return ""
            Else
                Return .SelectedPath
            End If
        End With
    End Function

    Public Function GetOpenPath(ByVal path As String, ByVal restore As Boolean) As String
        Dim dlgOpen As OpenFileDialog
        Dim result As DialogResult
        dlgOpen = New Windows.Forms.OpenFileDialog
        With dlgOpen
            .Filter = "All files (*.*)|*.*|TextFiles (*.txt)|*.txt"
            ' FilterIndex is one-based, so 2 preselects the text-file filter rather than all
            ' files.
            .FilterIndex = 2
            .InitialDirectory = path
            .Title = "Toolbox"
            ' When restore is True, the dialog puts the current directory back after it closes.
            ' This matters because the path helpers below depend on it.
            .RestoreDirectory = restore
            result = dlgOpen.ShowDialog
            If (result = Windows.Forms.DialogResult.Cancel) Then
                Return ""
            Else
                Return .FileName
            End If
        End With
    End Function

    Public Function GetSavePath(ByVal path As String, ByVal restore As Boolean) As String
        Dim dlgSave As SaveFileDialog
        Dim result As DialogResult
        dlgSave = New Windows.Forms.SaveFileDialog
        With dlgSave
            .Filter = "Rich text files (*.rtf)|*.rtf|Plain text files (*.txt)|*.txt"
            .FilterIndex = 2
            .InitialDirectory = path
            ' The same path seeds both the starting folder and the name box.
            .FileName = path
            .Title = "Toolbox"
            .RestoreDirectory = restore
            result = dlgSave.ShowDialog
            If (result = Windows.Forms.DialogResult.Cancel) Then
                Return ""
            Else
                Return .FileName
            End If
        End With
    End Function

#End Region


#Region "File & folder utilities"

    ''' <summary>
    ''' This is the only path helper that creates its folder. Its short form "Tools\" has no ".\"
    ''' prefix, unlike the others.
    ''' </summary>
    Public Function GetToolsPath(ByVal full As Boolean) As String
        Dim p1 As String = Directory.GetCurrentDirectory & "\Tools\"
        If Not Directory.Exists(p1) Then Directory.CreateDirectory(p1)
        If Not full Then Return "Tools\" Else Return p1
    End Function

    Public Function GetTmpPath(ByVal full As Boolean) As String
        If full Then Return Directory.GetCurrentDirectory & "\Tmp\" Else Return ".\Tmp\"
    End Function

    Public Function GetToolHelpPath(ByVal full As Boolean) As String
        If full Then Return Directory.GetCurrentDirectory & "\ToolHelp\" Else Return ".\ToolHelp\"
    End Function

    Public Function GetHelpPath(ByVal full As Boolean) As String
        If full Then Return Directory.GetCurrentDirectory & "\ToolboxHelp\" Else Return ".\ToolboxHelp\"
    End Function

    Public Function Quoted(ByRef s As String, Optional ByVal force As Boolean = False) As String
        ' InStr gives the position of a space, and any nonzero position counts as True. Because s
        ' is ByRef, the caller's variable is quoted as well. For example, C:\My Tools\a.exe
        ' becomes "C:\My Tools\a.exe".
        If force Or InStr(s, " ") Then
            If s.Substring(0, 1) = quote And s.Substring(Len(s) - 1, 1) = quote Then
                ' Do nothing: already quoted
            Else
                s = quote & s & quote
            End If
        End If
        Return s
    End Function

    ''' <summary>
    ''' Every argument except "-d" is appended to s with a line feed. "-d" instead reveals the debug
    ''' button on frmTB. The result is always True.
    ''' </summary>
    Public Function GetCommandLineArgs(ByRef s As Object) As Boolean
        Dim t As String
        For Each t In My.Application.CommandLineArgs()
            If t = "-d" Then
                frmTB.btnDebug.Visible = True
            Else
                s &= t & vbLf
            End If
        Next t
        Return True
    End Function

    Public Function FindFiles(ByVal folder As String) As Collection
        Dim rc As ObjectModel.ReadOnlyCollection(Of String)
        Dim file As String
        Dim found As Collection

        With My.Computer.FileSystem
            ' A missing folder is created first, so the result is then an empty Collection rather
            ' than an error.
            If Not .DirectoryExists(folder) Then .CreateDirectory(folder)
            rc = .GetFiles(folder)
        End With

        found = New Collection
        For Each file In rc
            ' Only bare file names are stored, without folder, in a one-based Collection.
            found.Add(My.Computer.FileSystem.GetName(file))
        Next file

        Return found

    End Function

    Private Function Redirection(ByVal s As String, ByVal r As String) As String
        If Left(s, 2) = ">>" Then
            Return Mid(s, 3)
        ElseIf Left(s, 1) = ">" Then
            Return r & s
        ElseIf Left(s, 1) = "<" Then
            Return Mid(s, 2)
        Else
            Return r & s
        End If
    End Function

    Public Sub AddRedirection(ByRef txt As RichTextBox, ByVal r As String)
        Select Case txt.Lines.Count
            Case 0
                txt.Text = r
            Case 1
                txt.Text = Redirection(txt.Text, r)
            ' With several lines, only the selection is rewritten and then reselected. This lets
            ' repeated calls keep cycling the same text.
            Case Else
                Dim pos As Integer
                Dim s As String
                pos = txt.SelectionStart
                s = Redirection(txt.SelectedText, r)
                txt.SelectedText = s
                txt.SelectionStart = pos
                txt.SelectionLength = Len(s)
        End Select
    End Sub

#End Region

#Region "Find a control"

    Public Function FindControlByName(ByRef frm As Form, ByVal name As String) As Control
        ' Only the form's top-level controls are searched, so controls inside panels or group
        ' boxes are not found.
        For Each ctl As Control In frm.Controls
            If ctl.Name = name Then Return ctl
        Next ctl
        Return Nothing
    End Function

#End Region

#Region "Browser stuff"

    Public Function GetBrowser(ByRef lst As ListBox) As String
        Dim path As String
        Dim i As Integer

        ' This reads the default value of the http open command key. A missing key gives Nothing
        ' and so returns "".
        path = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\http\shell\open\command", Nothing, Nothing)
        If path Is Nothing Then Return ""

        ' A leading quote is dropped. For "C:\App\b.exe" "%1" this leaves C:\App\b.exe" "%1".
        i = InStr(path, quote)
        If i = 1 Then
            path = path.Substring(i)
        End If

        ' The next quote now closes the program path or opens its first argument. In the example
        ' it is at position 13, so Substring(0, 12) gives C:\App\b.exe; for C:\App\b.exe "%1" the
        ' space before the argument is trimmed. A value with no quotes is returned whole.
        i = InStr(path, quote)
        If i > 0 Then
            path = path.Substring(0, i - 1).Trim
        End If

        Return path
    End Function

    ''' <summary>
    ''' A linear search that returns the index of the first exact match, or -1 when nothing matches.
    ''' </summary>
    Public Function FindText(ByRef l() As String, ByVal m As String) As Integer
        Dim i As Integer
        For i = 0 To l.GetUpperBound(0)
            If l(i) = m Then Return i
        Next i
        Return -1
    End Function

#End Region

End Module
