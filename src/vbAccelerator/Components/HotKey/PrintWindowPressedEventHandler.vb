' Callback signature for the window print event; handlers get only the sender and plain EventArgs.
Namespace vbAccelerator.Components.HotKey
    Public Delegate Sub PrintWindowPressedEventHandler(sender As Object, e As EventArgs)
End Namespace
