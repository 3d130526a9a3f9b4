''' <summary>
''' Notice ending setup that names Ctrl+Shift+Up as the show-or-hide key.
''' </summary>
Public Class all_set_up
    Inherits NoticeForm

    Public Sub New()
        MyBase.New("All set up. Press Ctrl+Shift+Up to show or hide your folder.", "All set up")
    End Sub

End Class
