''' <summary>
''' Notice telling the user the folder is now hidden, via NoticeForm.
''' </summary>
Public Class all_hidden
    Inherits NoticeForm

    Public Sub New()
        MyBase.New("Your folder is now hidden.", "Folder hidden")
    End Sub

End Class
