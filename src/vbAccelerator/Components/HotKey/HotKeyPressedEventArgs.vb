Namespace vbAccelerator.Components.HotKey
    ''' <summary>
    ''' Handlers get the pressed shortcut's details through HotKeyPressedEventArgs, unlike the two
    ''' print handlers.
    ''' </summary>
    Public Delegate Sub HotKeyPressedEventHandler(sender As Object, e As HotKeyPressedEventArgs)

End Namespace
