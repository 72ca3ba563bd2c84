''' <summary>
''' Holds two enums, one for log groups and one for project kinds; each enum is numbered from zero
''' in declared order.
''' </summary>
Public Module Enums
    Public Enum enmLogGroup
        lgTimeInformation
        lgOldLogging
        lgSQL
        lgError
        lgDebug
        lgLicenseInformation
        lgExport
        lgImport
        lgIndex
        lgMemory
    End Enum
    Public Enum enmProjectType
        ptProject
        ptProductBank
    End Enum
End Module
