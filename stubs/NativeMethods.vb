' Stand-in for Windows' hot key service (user32), compiled in place of HotKeyForm's NativeMethods
' on a machine other than Windows. Like Windows, it refuses an id already taken for a window.
Namespace vbAccelerator.Components.HotKey
    Friend NotInheritable Class NativeMethods

        Private Shared ReadOnly s_registered As New HashSet(Of String)

        Friend Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
            If s_registered.Add(hWnd.ToString() & ":" & id) Then Return 1
            Return 0
        End Function
    End Class
End Namespace
