' Module-level shared instances of an upload registration database manager and a service status
' manager, declared without initialization, plus a fixed layer count.
Imports log4net

Module ModuleDataService

    '#80>> Renewal logic 라이브러리 변경
    Public gUploadRegManager As ClassUploadRegDBManager
    '#80<</

    Public gServiceStatusManager As ServiceStatusManager
    Public Const WATCH_LAYER_NUM As Integer = 2

End Module
