Namespace vbAccelerator.Components.HotKey
    ''' <summary>
    ''' A system-wide shortcut: a key with its modifiers, known by a name.
    ''' </summary>
    Public Class HotKey

        ''' <summary>
        ''' The Win32 MOD_ values that RegisterHotKey takes.
        ''' </summary>
        <Flags()> _
        Public Enum HotKeyModifiers
            Control = 2
            Shift = 4
        End Enum

        Private ReadOnly m_name As String
        Private ReadOnly m_keyCode As Keys
        Private ReadOnly m_modifiers As HotKeyModifiers

        Public Sub New(ByVal name As String, ByVal keyCode As Keys, ByVal modifiers As HotKeyModifiers)
            m_name = name
            m_keyCode = keyCode
            m_modifiers = modifiers
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property KeyCode() As Keys
            Get
                Return m_keyCode
            End Get
        End Property

        Public ReadOnly Property Modifiers() As HotKeyModifiers
            Get
                Return m_modifiers
            End Get
        End Property
    End Class
End Namespace
