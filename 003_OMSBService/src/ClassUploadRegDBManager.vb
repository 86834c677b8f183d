''' <summary>
''' Declares no members; the service's OnStart creates an instance and stores it in
''' gUploadRegManager.
''' </summary>
Public Class ClassUploadRegDBManager
End Class
