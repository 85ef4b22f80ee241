' Describes one toolbox entry built from a source path and a display name. For an .ini source the
' name loses its extension, and the tool, arguments and help are read from the file on first
' access. For any other source, the source itself is the tool and the arguments and help are
' empty. ProcessTool fills Tool and Args together from the file's [Toolbox] keys. ProcessHelp
' extracts the text under the [Help] header up to the next line that starts with "[". ToString
' returns the name, so lists show it directly.
Imports Microsoft.VisualBasic.FileIO
Public Class ItemData
    Private _source As String = Nothing
    Private _name As String = Nothing
    Private _xtn As String = Nothing
    Private _tool As String = Nothing
    Private _args As String = Nothing
    Private _help As String = Nothing

    Public Sub New(ByVal source As String, ByVal name As String)
        _source = source
        ' GetExtension keeps the leading dot, so a source is read as a settings file only when its
        ' extension compares equal to ".ini" here.
        _xtn = System.IO.Path.GetExtension(source)
        If _xtn = ".ini" Then
            _name = System.IO.Path.GetFileNameWithoutExtension(name)
        Else
            _name = name
            _tool = source
            _args = ""
            _help = ""
        End If
    End Sub

    Public Overrides Function ToString() As String
        Return _name
    End Function

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Xtn() As String
        Get
            Return _xtn
        End Get
    End Property

    Public ReadOnly Property Tool() As String
        Get
            ' Nothing means not yet loaded. ProcessTool sets both fields to empty only when the
            ' file exists, so for a missing file each access reads again and returns Nothing.
            If _tool Is Nothing Then ProcessTool(_source)
            Return _tool
        End Get
    End Property

    Public ReadOnly Property Args() As String
        Get
            If _args Is Nothing Then ProcessTool(_source)
            Return _args
        End Get
    End Property

    Public ReadOnly Property Help() As String
        Get
            If _help Is Nothing Then ProcessHelp(_source)
            Return _help
        End Get
    End Property

    Private Sub ProcessTool(ByVal file As String)
        Dim ln() As String = Nothing
        ' OK starts True, so keys that come before any section header are read as if they were
        ' under [Toolbox]. Any other header switches keys off until [Toolbox] appears again.
        Dim OK As Boolean = True

        If My.Computer.FileSystem.FileExists(file) Then
            ln = System.IO.File.ReadAllLines(file)
            _tool = ""
            _args = ""
            For Each Str As String In ln
                Str = Str.Trim
                If InStr(Str, ";") = 1 Then
                    ' line is a comment - ignore
                ElseIf InStr(Str, "[Toolbox]") = 1 Then
                    OK = True
                ElseIf InStr(Str, "[") = 1 Then
                    OK = False
                ElseIf InStr(Str, "tool=") = 1 Then
                    ' A later tool= line replaces an earlier one, while args= and file= lines
                    ' accumulate in file order, each ending with a newline.
                    If OK Then _tool = Str.Substring(Len("tool="))
                ElseIf InStr(Str, "args=") = 1 Then
                    If OK Then _args &= Str.Substring(Len("args=")) & ControlChars.NewLine
                ElseIf InStr(Str, "file=") = 1 Then
                    If OK Then _args &= Quoted(Str.Substring(Len("file=")), False) & ControlChars.NewLine
                Else
                    ' ignore anything else
                End If
            Next
        End If
    End Sub

    Private Sub ProcessHelp(ByVal f As String)
        Dim i As Integer
        Dim l As Integer
        Dim s As String = ""

        If My.Computer.FileSystem.FileExists(f) Then
            s = My.Computer.FileSystem.ReadAllText(f)
        End If

        ' A missing file leaves s empty, so Help stores an empty string and does not read again.
        i = InStr(s, "[Help]")
        If i = 0 Then
            _help = ""
            Exit Sub
        Else
            ' Turns the 1-based header position into the 0-based index just past the header and
            ' its CR LF. For "[Help]" at position 1 that index is 8.
            i += Len("[Help]") + 1
        End If

        ' InStr is 1-based, so the CR LF before the next section starts at index l - 1.
        l = InStr(i, s, ControlChars.NewLine & "[") - 1
        If l = -1 Then l = Len(s)

        ' Example: "[Help]" CR LF "abc" CR LF "[X]" gives i = 8 and l = 11, so the help is "abc"
        ' plus a newline. With no later section it runs to the end of the text.
        _help = s.Substring(i, l - i) & ControlChars.NewLine

    End Sub
End Class
