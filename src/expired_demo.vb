''' <summary>
''' Notice shown once the trial period has run out, via NoticeForm.
''' </summary>
Public Class expired_demo
    Inherits NoticeForm

    Public Sub New()
        MyBase.New("The trial period has expired.", "Trial expired")
    End Sub

End Class
