' Two enums whose zero members, DoNotStream and ToDefault, are the defaults.
Namespace Enums
Public Enum StreamToBrowserType
    DoNotStream = 0
    ForDownload = 1
    ForOpenInCurrentWindow = 2
End Enum

Public Enum XsltExportOutputType
    ToDefault = 0
    ToDownloadCenter = 1
    ToStore = 2
End Enum
End Namespace
