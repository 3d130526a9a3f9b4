' Callback signature for the desktop print event, carrying no data beyond plain EventArgs.
Namespace vbAccelerator.Components.HotKey
    Public Delegate Sub PrintDesktopPressedEventHandler(sender As Object, e As EventArgs)
End Namespace
