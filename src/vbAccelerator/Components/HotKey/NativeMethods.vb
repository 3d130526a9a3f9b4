Imports System.Runtime.InteropServices

Namespace vbAccelerator.Components.HotKey
    ''' <summary>
    ''' The user32 calls behind HotKeyForm.
    ''' </summary>
    Friend NotInheritable Class NativeMethods

        ''' <summary>
        ''' Declares user32's RegisterHotKey, which returns nonzero on success; SetLastError keeps a
        ''' failure's reason for Marshal.GetLastWin32Error.
        ''' </summary>
        <DllImport("user32.dll", SetLastError:=True)> _
        Friend Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
        End Function
    End Class
End Namespace
