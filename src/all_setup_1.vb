''' <summary>
''' Notice confirming that setup saved the password and the folder.
''' </summary>
Public Class all_setup_1
    Inherits NoticeForm

    Public Sub New()
        MyBase.New("Your password and folder are saved.", "Setup")
    End Sub

End Class
