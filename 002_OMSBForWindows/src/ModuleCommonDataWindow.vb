' Module-level globals visible project-wide, keeping shared colors and controller instances for
' the process lifetime.
Imports log4net
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Reflection
Module ModuleCommonDataWindow
    Public gCanEditIconBgColor As Color
    Public gPrimusPhoneControler As ClassPrimusPhoneControler
    ''' <summary>
    ''' Opaque mid-gray: alpha 255, equal RGB components of 150.
    ''' </summary>
    Public COPYING_FILE_COLOR As Color = Color.FromArgb(255, 150, 150, 150)

    ''' <summary>
    ''' Only this field is constructed when the module initializes; the others start as Nothing or
    ''' Color.Empty.
    ''' </summary>
    Public gUploadControlManager As New ClassUploadControlManager
End Module
