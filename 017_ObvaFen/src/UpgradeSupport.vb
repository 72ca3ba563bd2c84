Module UpgradeSupport

    ''' <summary>
    ''' Instance of the Registry Class 
    ''' </summary> 
    ''' <remarks>
    ''' A Friend member of a Standard Module is not instance specific, but rather is like 
    ''' a Shared member, so that you can reference members directly from their defining module.
    ''' </remarks>
    Friend RegObjRegistry_definst As New RegObj.Registry

    'Instance of the Registry Class 
    Friend KernelRegistryRegistryServices_definst As New KernelRegistry.RegistryServices

    ''' <summary>
    ''' This module holds one shared instance for the whole process, created on first use of the
    ''' module.
    ''' </summary>
    Friend VelvotroGlobal_definst As New Velvotro.Global_Renamed


End Module
