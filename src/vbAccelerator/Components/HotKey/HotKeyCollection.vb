Namespace vbAccelerator.Components.HotKey
    ''' <summary>
    ''' The hot keys of one HotKeyForm. Each key added is registered with Windows for the
    ''' form's window under an id of its own, which WM_HOTKEY hands back when it is pressed.
    ''' </summary>
    Public Class HotKeyCollection

        Private ReadOnly m_owner As HotKeyForm
        Private ReadOnly m_keys As New Dictionary(Of Integer, HotKey)
        Private m_lastId As Integer

        Friend Sub New(ByVal owner As HotKeyForm)
            m_owner = owner
        End Sub

        ''' <summary>
        ''' Registers the key; one that Windows refuses (taken by another program) is not kept.
        ''' </summary>
        Public Sub Add(ByVal hotKey As HotKey)
            m_lastId += 1
            If NativeMethods.RegisterHotKey(m_owner.Handle, m_lastId, hotKey.Modifiers, hotKey.KeyCode) <> 0 Then
                m_keys.Add(m_lastId, hotKey)
            End If
        End Sub

        ''' <summary>
        ''' The key registered under the id, or Nothing.
        ''' </summary>
        Friend Function FromId(ByVal id As Integer) As HotKey
            Dim hotKey As HotKey = Nothing
            m_keys.TryGetValue(id, hotKey)
            Return hotKey
        End Function
    End Class
End Namespace
