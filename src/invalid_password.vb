''' <summary>
''' Notice shown when the entered password is refused, via NoticeForm.
''' </summary>
Public Class invalid_password
    Inherits NoticeForm

    Public Sub New()
        MyBase.New("The password is not correct.", "Invalid password")
    End Sub

End Class
