Namespace vbAccelerator.Components.HotKey
    ''' <summary>
    ''' A form that receives system-wide hot keys: the ones added to HotKeys, and the
    ''' system's own print-screen keys.
    ''' </summary>
    Public Class HotKeyForm
        Inherits Form

        ''' <summary>
        ''' Windows posts this message to the registering window when a registered key, or a
        ''' print-screen key, is pressed.
        ''' </summary>
        Private Const WM_HOTKEY As Integer = &H312
        ''' <summary>
        ''' Windows' own ids for the print-screen keys; HotKeyCollection numbers its keys from 1
        ''' upward, so these negative ids never clash with them.
        ''' </summary>
        Private Const IDHOT_SNAPDESKTOP As Integer = -2
        Private Const IDHOT_SNAPWINDOW As Integer = -1

        ''' <summary>
        ''' Built in the constructor with this form as owner, so a key added once the handle exists
        ''' is registered at once.
        ''' </summary>
        Private ReadOnly m_hotKeys As HotKeyCollection

        Public Event HotKeyPressed As HotKeyPressedEventHandler
        Public Event PrintDesktopPressed As PrintDesktopPressedEventHandler
        Public Event PrintWindowPressed As PrintWindowPressedEventHandler

        Public Sub New()
            MyBase.New()
            m_hotKeys = New HotKeyCollection(Me)
        End Sub

        Public ReadOnly Property HotKeys() As HotKeyCollection
            Get
                Return m_hotKeys
            End Get
        End Property

        ''' <summary>
        ''' Shows the form, restores it when minimised and brings it to the front.
        ''' </summary>
        Public Sub RestoreAndActivate()
            ' Show comes first so a hidden form becomes visible, and Activate comes last so the
            ' restored window is brought to the front.
            Me.Show()
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Me.Activate()
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            ' Registrations belong to a window handle, so every new handle gets all keys
            ' registered again after the base call has created it.
            m_hotKeys.RegisterAll()
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = WM_HOTKEY Then
                ' WParam carries the id the key was registered under.
                Dim id As Integer = m.WParam.ToInt32()
                If id = IDHOT_SNAPDESKTOP Then
                    RaiseEvent PrintDesktopPressed(Me, EventArgs.Empty)
                ElseIf id = IDHOT_SNAPWINDOW Then
                    RaiseEvent PrintWindowPressed(Me, EventArgs.Empty)
                Else
                    ' An id the collection does not know yields Nothing, and the message is then
                    ' ignored.
                    Dim hotKey As HotKey = m_hotKeys.FromId(id)
                    If hotKey IsNot Nothing Then
                        RaiseEvent HotKeyPressed(Me, New HotKeyPressedEventArgs(hotKey))
                    End If
                End If
            End If
            ' Reached for every message, so the form's normal processing still runs after a hot
            ' key is handled.
            MyBase.WndProc(m)
        End Sub
    End Class
End Namespace
