''' <summary>
''' Per-pad settings kept with a pad: file path, whether closing asks to save, whether the pad may
''' close, and an unsaved-changes flag. The parameterless constructor builds the scratch pad, a
''' non-closeable file in the temporary path whose Changed flag can never become True.
''' </summary>
Public Class PadInfo
    Private _scratch As Boolean = False
    Private _ask As Boolean = True
    Private _path As String = Nothing
    Private _closeable As Boolean = True
    Private _dirty As Object = False 'changed but not saved

    Public Sub New()
        _scratch = True
        _path = ToolboxMain.GetTmpPath(True) & "scratchpad.txt"
        _closeable = False
    End Sub

    Public Sub New(ByVal path As String)
        _path = path
    End Sub

    Public Sub New(ByVal b As Boolean)
        _closeable = b
        _path = ""
    End Sub

    Public Property Ask() As Boolean
        Get
            Return _ask
        End Get
        Set(ByVal value As Boolean)
            _ask = value
        End Set
    End Property

    Public ReadOnly Property Closeable() As Boolean
        Get
            Return _closeable
        End Get
    End Property

    Public Property Path() As String
        Get
            Return _path
        End Get
        Set(ByVal value As String)
            _path = value
        End Set
    End Property

    Public ReadOnly Property Name()
        Get
            Return IO.Path.GetFileName(_path)
        End Get
    End Property

    Public Property Changed()
        Get
            Return _dirty
        End Get
        Set(ByVal value)
            ' Any value is combined with Not _scratch, so for the scratch pad this yields False
            ' and the flag stays False.
            _dirty = value And Not _scratch
        End Set
    End Property

    Public ReadOnly Property Scratch()
        Get
            Return _scratch
        End Get
    End Property
End Class
