''' <summary>
''' Notice shown when the two typed passwords differ, via NoticeForm.
''' </summary>
Public Class passwords_not_match
    Inherits NoticeForm

    Public Sub New()
        MyBase.New("The passwords do not match.", "Passwords do not match")
    End Sub

End Class
