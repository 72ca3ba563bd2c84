' Gives COM clients, through the ProgId RegistryServices_NET.RegistryServices, a class whose
' public members each forward their arguments unchanged to the same-named member of
' modRegistryServices and return that member's result. The class holds no fields, so every call
' depends only on its arguments and on the module's behaviour. Only SaveOption and ReadOption are
' bound to IRegistryServices through Implements clauses; the other members are reached only as
' public members of the class.
Imports NodeLib
Imports System.Data.Common
Imports System.Runtime.InteropServices

''' <summary>
''' REGISTER THIS ASSEMBLY FOR COM-INTEROP USE.
''' </summary>
''' <remarks>
'''     THIS CODE SHOULD ONLY BE USED TO MIGRATE LEGACY VB6 CODE TO .NET ASSEMBLIES. ALL OTHER ACCESS TO THIS DATA
'''         SHOULD BE SERVED THROUGH AN API.
''' </remarks>
<ProgId("RegistryServices_NET.RegistryServices")>
Public Class RegistryServices
    Implements IRegistryServices

    ''' <summary>
    ''' The result is typed Object, which COM interop hands to the client as a Variant, whatever the
    ''' module returns.
    ''' </summary>
    Public Function ReadHistory(strApplication As String) As Object
        Return modRegistryServices.ReadHistory(strApplication)
    End Function
    ''' <summary>
    ''' vData is taken ByRef and forwarded as it stands, so the caller's array variable, not a copy
    ''' of the reference, is what the module receives.
    ''' </summary>
    Public Function WriteHistory(strApplication As String, ByRef vData As Object()) As Object
        Return modRegistryServices.WriteHistory(strApplication, vData)
    End Function

    Public Sub SaveDefaultUserLogon(strApplication As String, NewVal As String)
        modRegistryServices.SaveDefaultUserLogon(strApplication, NewVal)
    End Sub

    ''' <summary>
    ''' Unlike every other member, strApplication is typed Object here; the value is passed to the
    ''' module without conversion.
    ''' </summary>
    Public Function ReadDefaultUserLogon(strApplication As Object) As String
        Return modRegistryServices.ReadDefaultUserLogon(strApplication)
    End Function

    ''' <summary>
    ''' When the caller omits them, fUserSetting is True, strExtraLeaf is "\Settings" and fIsNumeric
    ''' is False. The three optional parameters are ByRef and are forwarded ByRef, so the caller's
    ''' own variables go to the module.
    ''' </summary>
    Public Function SaveOption(strApplication As String, strProperty As String, vValue As Object,
                                      Optional ByRef fUserSetting As Boolean = True, Optional ByRef strExtraLeaf As String = "\Settings",
                                      Optional ByRef fIsNumeric As Boolean = False) As Boolean _
        Implements IRegistryServices.SaveOption

        Return modRegistryServices.SaveOption(strApplication, strProperty, vValue, fUserSetting, strExtraLeaf, fIsNumeric)
    End Function

    Public Function Domains(strApplication As String) As INodes
        Return modRegistryServices.Domains(strApplication)
    End Function

    ''' <summary>
    ''' Uses the same omitted-argument values as SaveOption and ReadOption, True and "\Settings", so
    ''' calls that omit them pass identical fUserSetting and strExtraLeaf values.
    ''' </summary>
    Public Function DeleteOption(strApplication As String, strProperty As String,
                                        Optional fUserSetting As Boolean = True,
                                        Optional strExtraLeaf As String = "\Settings") As Boolean
        Return modRegistryServices.DeleteOption(strApplication, strProperty, fUserSetting, strExtraLeaf)
    End Function

    ''' <summary>
    ''' DeleteFolder takes the same optional pair as DeleteOption but no property name.
    ''' </summary>
    Public Function DeleteFolder(strApplication As String, Optional fUserSetting As Boolean = True, Optional strExtraLeaf As String = "\Settings") As Boolean
        Return modRegistryServices.DeleteFolder(strApplication, fUserSetting, strExtraLeaf)
    End Function

    ''' <summary>
    ''' vDefault is Nothing when omitted and is forwarded along with the ByRef fUserSetting and
    ''' strExtraLeaf.
    ''' </summary>
    Public Function ReadOption(strApplication As String, strProperty As String,
                                      Optional ByRef fUserSetting As Boolean = True,
                                      Optional ByRef strExtraLeaf As String = "\Settings",
                                      Optional vDefault As Object = Nothing) As Object _
        Implements IRegistryServices.ReadOption

        Return modRegistryServices.ReadOption(strApplication, strProperty, fUserSetting, strExtraLeaf, vDefault)
    End Function

    ''' <summary>
    ''' All ten values, including the logon strUID, the password strPWD and the fShared flag, are
    ''' forwarded in this order with no checking in this class.
    ''' </summary>
    Public Function RegisterDatabase(strApplication As String, strDatabaseGUID As String, strDescription As String, strFileName As String, strServerName As String, strDatabaseName As String, strUID As String, strPWD As String, fShared As Boolean, strDatabaseType As String) As Boolean
        Return modRegistryServices.RegisterDatabase(strApplication, strDatabaseGUID, strDescription, strFileName, strServerName, strDatabaseName, strUID, strPWD, fShared, strDatabaseType)
    End Function

    Public Function UnregisterDatabase(strApplication As String, strDatabaseGUID As String) As Boolean
        Return modRegistryServices.UnregisterDatabase(strApplication, strDatabaseGUID)
    End Function

    Public Sub AddToFavorites(strApplication As String, strAddress As String, strLocationDescription As String)
        modRegistryServices.AddToFavorites(strApplication, strAddress, strLocationDescription)
    End Sub

    Public Function RemoveFromFavorites(strApplication As String, strAddress As String) As Boolean
        Return modRegistryServices.RemoveFromFavorites(strApplication, strAddress)
    End Function

    ''' <summary>
    ''' fPublicCall defaults to False here and in ReadDomainDatabases, GetDatabaseInfo and
    ''' SetDatabaseInfo; the DbDataReader is returned exactly as the module produced it.
    ''' </summary>
    Public Function ReadDatabases(strApplication As String, Optional fPublicCall As Boolean = False) As DbDataReader
        Return modRegistryServices.ReadDatabases(strApplication, fPublicCall)
    End Function

    Public Function ReadDomainDatabases(strApplication As String, strDomain As String, Optional fPublicCall As Boolean = False) As DbDataReader
        Return modRegistryServices.ReadDomainDatabases(strApplication, strDomain, fPublicCall)
    End Function

    Public Function GetDatabaseInfo(strApplication As String, strDatabaseGUID As String, strPropertyName As String, Optional fPublicCall As Boolean = False) As Object
        Return modRegistryServices.GetDatabaseInfo(strApplication, strDatabaseGUID, strPropertyName, fPublicCall)
    End Function

    Public Sub SetDatabaseInfo(strApplication As String, strDatabaseGUID As String, strPropertyName As String, vValue As Object, Optional fPublicCall As Boolean = False)
        modRegistryServices.SetDatabaseInfo(strApplication, strDatabaseGUID, strPropertyName, vValue, fPublicCall)
    End Sub
End Class
