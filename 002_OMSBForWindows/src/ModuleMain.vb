''' <summary>
''' Start of the client: creates the phone controller, then shows the main window until it is closed.
''' </summary>
Module ModuleMain
    <STAThread>
    Sub Main()
        gPrimusPhoneControler = New ClassPrimusPhoneControler
        Application.Run(New Form With {.Text = "OMSBForWindows"})
    End Sub
End Module
