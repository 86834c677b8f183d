''' <summary>
''' The Windows service: its start creates the managers that ModuleDataService shares.
''' </summary>
Public Class ClassOMSBService
    Inherits ServiceBase

    Shared Sub Main()
        Run(New ClassOMSBService)
    End Sub

    Protected Overrides Sub OnStart(ByVal pArgs() As String)
        gUploadRegManager = New ClassUploadRegDBManager
        gServiceStatusManager = New ServiceStatusManager
    End Sub
End Class
