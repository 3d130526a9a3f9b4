' Stand-in for the ActiveX folder-hiding engine (a file-system driver can't run here): a plain
' Control that keeps the selected engine, the hiding switch and the hidden items; it hides nothing on disk.
Namespace AxHMFAxLib
    Public Class AxHideMyFoldersAx
        Inherits Control

        Private m_engine As Guid
        Private m_hidingEnabled As Boolean
        Private ReadOnly m_items As New List(Of String)

        ''' <summary>
        ''' Selects the engine by its id; False when the id is not a well-formed GUID.
        ''' </summary>
        Public Function SetCurrentHidingEngine(ByVal engineId As String) As Boolean
            Return Guid.TryParse(engineId, m_engine)
        End Function

        Public Sub EnableHiding()
            m_hidingEnabled = True
        End Sub

        Public Sub DisableHiding()
            m_hidingEnabled = False
        End Sub

        Public ReadOnly Property IsHidingEnabled() As Boolean
            Get
                Return m_hidingEnabled
            End Get
        End Property

        Public Sub HideFile(ByVal path As String)
            AddItem(path, True)
        End Sub

        Public Sub AddItem(ByVal path As String, ByVal hide As Boolean)
            If hide AndAlso Not m_items.Contains(path) Then m_items.Add(path)
        End Sub

        Public Sub Clear()
            m_items.Clear()
        End Sub
    End Class
End Namespace
