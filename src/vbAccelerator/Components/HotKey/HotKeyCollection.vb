Namespace vbAccelerator.Components.HotKey
    ''' <summary>
    ''' The hot keys of one HotKeyForm. Each key is registered with Windows for the form's window
    ''' under an id of its own, which WM_HOTKEY hands back when it is pressed; keys are registered
    ''' again whenever the form gets a new window handle.
    ''' </summary>
    Public Class HotKeyCollection

        Private ReadOnly m_owner As HotKeyForm
        Private ReadOnly m_keys As New Dictionary(Of Integer, HotKey)

        Friend Sub New(ByVal owner As HotKeyForm)
            m_owner = owner
        End Sub

        Public Sub Add(ByVal hotKey As HotKey)
            Dim id As Integer = m_keys.Count + 1
            m_keys.Add(id, hotKey)
            If m_owner.IsHandleCreated Then Register(id, hotKey)
        End Sub

        ''' <summary>
        ''' The key registered under the id, or Nothing.
        ''' </summary>
        Friend Function FromId(ByVal id As Integer) As HotKey
            Dim hotKey As HotKey = Nothing
            m_keys.TryGetValue(id, hotKey)
            Return hotKey
        End Function

        Friend Sub RegisterAll()
            For Each pair As KeyValuePair(Of Integer, HotKey) In m_keys
                Register(pair.Key, pair.Value)
            Next
        End Sub

        Private Sub Register(ByVal id As Integer, ByVal hotKey As HotKey)
            NativeMethods.RegisterHotKey(m_owner.Handle, id, hotKey.Modifiers, hotKey.KeyCode)
        End Sub
    End Class
End Namespace
