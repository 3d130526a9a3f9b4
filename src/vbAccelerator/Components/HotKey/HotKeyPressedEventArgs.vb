' Pairs a handler signature for hotkey presses with event data that carries the pressed HotKey.
Namespace vbAccelerator.Components.HotKey
    Public Delegate Sub HotKeyPressedEventHandler(sender As Object, e As HotKeyPressedEventArgs)

    Public Class HotKeyPressedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Assigned only in the constructor and returned unchanged by the HotKey property
        ''' afterwards.
        ''' </summary>
        Private ReadOnly m_hotKey As HotKey

        Public Sub New(ByVal hotKey As HotKey)
            m_hotKey = hotKey
        End Sub

        ''' <summary>
        ''' The shortcut that was pressed.
        ''' </summary>
        Public ReadOnly Property HotKey() As HotKey
            Get
                Return m_hotKey
            End Get
        End Property
    End Class

End Namespace
