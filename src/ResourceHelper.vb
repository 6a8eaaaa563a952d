''' <summary>
''' Exposes one shared AppResources instance through a read-only static property.
''' </summary>
Public Class ResourceHelper

    Private Shared _TextResources As New My.Resources.AppResources
    Public Shared ReadOnly Property ResourceFile() As My.Resources.AppResources
        Get
            Return _TextResources
        End Get
    End Property
End Class
