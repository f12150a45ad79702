''' <summary>
''' Read by every save loop; set when the main window is closed during a save.
''' </summary>
Public Class CancellationStatus
    Public Shared _Exit As Boolean
End Class
