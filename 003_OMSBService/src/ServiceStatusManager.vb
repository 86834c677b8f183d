''' <summary>
''' Declares no members; the service's OnStart creates an instance and stores it in
''' gServiceStatusManager.
''' </summary>
Public Class ServiceStatusManager
End Class
