' Exposes a COM-registered class, through its ProgId, whose methods mostly pass each call on to a
' new EntityServices, DatabaseServices or RegistryServices object, so each call gets its own
' service instance. The only state the class holds is the EventManager given to its constructor,
' and it is handed to every EntityServices object it creates; the database and registry service
' objects never receive it. Credentials, database and project identifiers pass through unchanged.
' Most wrappers add a literal True as an extra flag argument, while a few take that flag from the
' caller or pass False. Readers, objects and ByRef counters come back from the services untouched,
' so callers get exactly what the services produce.
Imports System.Data.Common
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

<System.Runtime.InteropServices.ProgId("PublicServices_NET.PublicServices")> _
Public Class PublicServices
    ''' <summary>
    ''' Set only by the constructor and never replaced, so each EntityServices built in this class
    ''' shares the same event manager for the lifetime of this object.
    ''' </summary>
    Private mEventManager As EventManager
    ''' <summary>
    ''' Collects the entity types named in entitiesToCollect for one project and returns the
    ''' service's reader as is; nothing here closes or disposes it, so the caller must.
    ''' </summary>
    Public Function CollectData(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal entitiesToCollect() As String) As DbDataReader
        ' A new EntityServices is built on each call, so nothing from an earlier call, such as a
        ' connection or cached result, carries over through this class.
        Dim services As New EntityServices(mEventManager)
        Return services.CollectData(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, entitiesToCollect, True)
    End Function

    ''' <summary>
    ''' Removes a user from the log file
    ''' (MIMS requirement to show user name on saved items)
    ''' </summary>
    Public Function RemoveUser(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strUserGUID As String) As Boolean
        ' The user GUID is forwarded with the caller's logon and password, and the Boolean result
        ' comes straight from EntityServices.RemoveUser.
        Dim services As New EntityServices(mEventManager)
        Return services.RemoveUser(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strUserGUID, True)
    End Function

    ''' <summary>
    ''' Sets or gets a command in the command table
    ''' (Required for synchronisation)
    ''' </summary>
    Public Function Command_Renamed(ByVal vCommand As Object) As Object
        ' DatabaseServices is created without the event manager, so anything it raises does not
        ' pass through mEventManager.
        Dim services As New DatabaseServices
        ' vCommand is passed through as an untyped Object, and the result is returned as an
        ' untyped Object, so callers must convert both themselves.
        Return services.Command_Renamed(vCommand, True)
    End Function

    ''' <summary>
    ''' Connection check. Returns simply "Pong"
    ''' </summary>
    Public Function Ping() As String
        ' Returns the constant without creating any service object or opening a database, so a
        ' "Pong" reply only shows the component itself can be reached.
        Return "Pong"
    End Function

    ''' <summary>
    ''' Checks if any revision exists for given entity
    ''' </summary>
    ''' <returns>True if any revision exists</returns>
    Public Function ExistsSfbRevision(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strSfbRegistryKey As String, ByVal strSfbRevisionNo As String) As Boolean
        ' The registry key and revision number are forwarded as strings, so any parsing or
        ' validation of the revision happens inside EntityServices.
        Dim services As New EntityServices(mEventManager)
        Return services.ExistsSfbRevision(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strSfbRegistryKey, strSfbRevisionNo, True)
    End Function

    ''' <summary>
    ''' Gets entity revision for a given structured
    ''' file based registry key
    ''' </summary>
    ''' <remarks>
    ''' The entity revision is a key stored in the registry table. It
    ''' provides a temporary storage for the data to be exported to the
    ''' structured file based registry. Using this tmp area ensure we have
    ''' access to the exact revision of an entity.
    ''' </remarks>
    Public Function GetNewSfbRevision(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strSfbRegistryKey As String, ByVal dwStartValue As Integer, Optional ByVal statusType As String = "") As Integer
        ' The flag True is inserted before statusType, not at the end, because the service
        ' signature takes statusType last. When statusType is omitted, the empty string default is
        ' forwarded.
        Dim services As New EntityServices(mEventManager)
        Return services.GetNewSfbRevision(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strSfbRegistryKey, dwStartValue, True, statusType)
    End Function

    ''' <summary>
    ''' Gets a location ID from KernelRegistry
    ''' </summary>
    Public Function GetLocationID(ByVal strApplication As String) As Object
        ' Calls the registry module directly with only the application name. It builds no service
        ' object and sends no credentials, so the lookup does not depend on a database login.
        Return modRegistryServices.GetLocationID(strApplication, True)
    End Function

    ''' <summary>
    ''' Tells us if entity exists in a given
    ''' project
    ''' </summary>
    ''' <returns>True if entity exists</returns>
    Public Function EntityExists(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityType As String, ByVal strEntityName As String, ByVal publiccall As Boolean) As Boolean
        ' This overload takes publiccall from the caller instead of fixing it to True, so the same
        ' entry point can be used with either flag value.
        Dim services As New EntityServices(mEventManager)
        Return services.EntityExists(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityType, strEntityName, publiccall)
    End Function

    ''' <summary>
    ''' Overload that identifies the entity by GUID instead of type and name; it fixes the flag to
    ''' True and returns an untyped Object rather than a Boolean.
    ''' </summary>
    Public Function EntityExists(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String) As Object
        Dim services As New EntityServices(mEventManager)
        Return services.EntityExists(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, True)
    End Function

    ''' <summary>
    ''' Returns tenderlist, work and spec. types from mucc staticdata
    ''' </summary>
    Public Function GetWorkAndTenderlistTypes(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String) As DbDataReader
        ' The language code is forwarded so the service can pick localized text; the reader is
        ' returned unread.
        Dim services As New EntityServices(mEventManager)
        Return services.GetWorkAndTenderlistTypes(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode, True)
    End Function

    ''' <summary>
    ''' Returns all works from mucc staticdata
    ''' </summary>
    Public Function GetWorkTypes(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String) As DbDataReader
        ' Same argument order as GetWorkAndTenderlistTypes; only the service method differs.
        Dim services As New EntityServices(mEventManager)
        Return services.GetWorkTypes(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode, True)
    End Function

    ''' <summary>
    ''' Returns all works and documents from mucc staticdata
    ''' </summary>
    Public Function GetWorkAndDocumentTypes(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String) As DbDataReader
        ' Same argument order as GetWorkTypes, forwarded to the service method that also covers
        ' document types.
        Dim services As New EntityServices(mEventManager)
        Return services.GetWorkAndDocumentTypes(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode, True)
    End Function

    ''' <summary>
    ''' Builds a dotted version string from the assembly version. For Major 3, Minor 12 and Revision
    ''' 7 it returns "003.012.0007".
    ''' </summary>
    Public Function CurrentVersion() As String
        ' The Build part is skipped, and Revision is padded to four digits against three for Major
        ' and Minor. A part wider than its pattern, such as Minor 1234, is printed in full rather
        ' than cut.
        Return VB6.Format(My.Application.Info.Version.Major, "000") & "." & VB6.Format(My.Application.Info.Version.Minor, "000") & "." & VB6.Format(My.Application.Info.Version.Revision, "0000")
    End Function

    ''' <summary>
    ''' Gets files by file type
    ''' </summary>
    Public Function SearchFilesByType(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strLanguageCode As String, ByVal strProjectGUID As String, ByVal strFileExt As String, ByRef dwRecordsCount As Object, ByRef dwPagesCount As Object, ByVal dwCurrPage As Integer) As Object
        ' The language code comes before the project GUID here, unlike most other wrappers, and
        ' that order is kept when calling the service.
        Dim services As New EntityServices(mEventManager)
        ' dwRecordsCount and dwPagesCount are ByRef on both sides, so the totals the service
        ' writes reach the caller. dwCurrPage picks which page of results the returned object
        ' holds.
        Return services.SearchFilesByType(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLanguageCode, strProjectGUID, strFileExt, dwRecordsCount, dwPagesCount, dwCurrPage, True)
    End Function

    Public Function GetFileTypeCount(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String) As DbDataReader
        ' Returns the service reader directly; it holds the per-type file counts for the project,
        ' whose layout is defined by EntityServices.
        Dim services As New EntityServices(mEventManager)
        Return services.GetFileTypeCount(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, True)
    End Function

    Public Function CheckEntityExists(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String) As Object
        ' Takes the same parameters as the GUID overload of EntityExists but calls a separate
        ' service method, so the two results may differ in type or meaning.
        Dim services As New EntityServices(mEventManager)
        Return services.CheckEntityExists(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, True)
    End Function

    Public Function SaveProjectUsers(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal vData As ArrayList) As Boolean
        ' vData is passed as the ArrayList the caller built, without copying or checking, so its
        ' contents must match what DatabaseServices.SaveProjectUsers expects.
        Dim services As New DatabaseServices
        Return services.SaveProjectUsers(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, vData, True)
    End Function

    Public Function SaveUser(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strUserGUID As String, ByVal strLogon As String, ByVal strPassword As Object, ByVal strFullName As String, ByVal fDeleted As Boolean, ByVal strUserStamp As String, ByVal dwSecurityLevel As Integer) As Boolean
        ' Two sets of credentials are in play. strUserLogon and strUserPassword authenticate the
        ' caller, while strLogon, strPassword, strFullName, fDeleted, strUserStamp and
        ' dwSecurityLevel describe the user record being saved.
        Dim services As New DatabaseServices
        Return services.SaveUser(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strUserGUID, strLogon, strPassword, strFullName, fDeleted, strUserStamp, dwSecurityLevel, True)
    End Function

    Public Function ReadProjectUsers(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String) As DbDataReader
        ' Returns the project's user list as the service's reader, with no filtering or mapping
        ' here.
        Dim services As New DatabaseServices
        Return services.ReadProjectUsers(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, True)
    End Function

    Public Function ReadUsers(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String) As DbDataReader
        ' Reads users for the whole database, so no project GUID is needed.
        Dim services As New DatabaseServices
        Return services.ReadUsers(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, True)
    End Function

    Public Function GetSFBCount(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityType As String, ByVal strLanguageCode As String, Optional ByVal strEntreprise As String = "") As DbDataReader
        ' strEntreprise defaults to an empty string when omitted and is forwarded ahead of the
        ' trailing True flag.
        Dim services As New EntityServices(mEventManager)
        Return services.GetSFBCount(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityType, strLanguageCode, strEntreprise, True)
    End Function

    ''' <summary>
    ''' Returns data from EntityDocumentData table
    ''' </summary>
    Public Function GetEntityDocumentData(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strLanguageCode As String, ByVal fGetLargePicture As Boolean, ByVal fGetThumbPicture As Boolean, ByVal strStaticChaptersKey As String) As DbDataReader
        ' fGetLargePicture and fGetThumbPicture are forwarded separately, so callers can ask for
        ' either picture size, both or neither. strStaticChaptersKey is passed through unchanged.
        Dim services As New EntityServices(mEventManager)
        Return services.GetEntityDocumentData(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strLanguageCode, fGetLargePicture, fGetThumbPicture, strStaticChaptersKey, True)
    End Function

    ''' <summary>
    ''' Shares or unshares an entity
    ''' </summary>
    ''' <remarks>
    ''' Share has been changed to update KL_Dirty on children as well
    ''' This way children with parents in another project will still
    ''' be retrieved for synchronization.
    ''' </remarks>
    Public Sub SetShareStatus(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strEntityGUID As Object, ByVal fShare As Boolean)
        ' strEntityGUID is typed Object and forwarded without conversion. fShare picks sharing or
        ' unsharing, and as a Sub nothing reports the outcome to the caller.
        Dim services As New DatabaseServices
        services.SetShareStatus(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strEntityGUID, fShare, True)
    End Sub

    Public Function DeleteEntity(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String) As Boolean
        ' Forwards to the ordinary delete. DeleteEntityHard below takes the same arguments but
        ' calls a different service method.
        Dim services As New EntityServices(mEventManager)
        Return services.DeleteEntity(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, True)
    End Function

    Public Function DeleteRegistryNode(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strPassword As String, ByVal nodekey As String) As Boolean
        ' The last argument is False here, whereas the other wrappers with a fixed flag pass True.
        ' The password parameter is also named strPassword rather than strUserPassword.
        Dim services As New EntityServices(mEventManager)
        Return services.DeleteRegistryNode(strApplication, strDatabaseGUID, strUserLogon, strPassword, nodekey, False)
    End Function

    Public Function DeleteEntityHard(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String) As Boolean
        ' Same arguments as DeleteEntity but routed to EntityServices.DeleteEntityHard; choosing
        ' between the two is up to the caller.
        Dim services As New EntityServices(mEventManager)
        Return services.DeleteEntityHard(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, True)
    End Function

    Public Function DeleteLink(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strLinkID As String, ByVal strProjectGUID As String, ByVal strParentLinkID As String, ByVal strParentProjectGUID As String, ByVal fChildIsRoot As Boolean) As Boolean
        ' A link is identified by its own ID and project together with its parent link and parent
        ' project; fChildIsRoot tells the service whether the child end is a root.
        Dim services As New EntityServices(mEventManager)
        Return services.DeleteLink(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLinkID, strProjectGUID, strParentLinkID, strParentProjectGUID, fChildIsRoot, True)
    End Function

    Public Function SaveLink(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strLinkID As String, ByVal strProjectGUID As String, ByVal strRootEntityGUID As String, ByVal strRootEntityProjectGUID As String, ByVal strChildEntityGUID As String, ByVal strChildProjectGUID As String, ByVal strParentLinkGUID As String, ByVal strParentProjectGUID As String, ByVal strRoleType As String, Optional ByVal dwSortOrder As Integer = 0, Optional ByVal fSetComplete As Boolean = False) As Boolean
        ' dwSortOrder defaults to 0 and fSetComplete to False. Both are forwarded ahead of the
        ' trailing True, so the service sees them in the same order as the caller's optionals.
        Dim services As New EntityServices(mEventManager)
        Return services.SaveLink(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLinkID, strProjectGUID, strRootEntityGUID, strRootEntityProjectGUID, strChildEntityGUID, strChildProjectGUID, strParentLinkGUID, strParentProjectGUID, strRoleType, dwSortOrder, fSetComplete, True)
    End Function

    ''' <summary>
    ''' Deprecated. Use SearchEntities3 instead
    ''' </summary>
    Public Function SearchTenderList(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strProjectGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strName As String, ByVal strSFB As String, ByVal strLanguageCode As String, ByVal strEntityType As String, ByVal vPropSearch As Object, ByVal strSortPropertyTagCode As String, ByVal dwCurrPage As Integer, ByRef dwRecordCount As Object, ByRef dwPageSize As Object, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strWorkGUID As String = "", Optional ByVal strStatusType As String = "", Optional bIncludeScopeAndLocation As Boolean = False) As DbDataReader
        ' The project GUID comes before the logon here. bIncludeScopeAndLocation is forwarded
        ' after the fixed True flag, matching the service signature.
        Dim services As New EntityServices(mEventManager)
        ' dwRecordCount and dwPageSize are ByRef all the way through, so the service's counts
        ' reach the caller.
        Return services.SearchTenderList(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strSFB, strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordCount, dwPageSize, fDescendingSort, strWorkGUID, strStatusType, True, bIncludeScopeAndLocation)
    End Function

    ''' <summary>
    ''' Gets values for a comma separated string of propertytags for all entities in a tenderlist
    ''' </summary>
    Public Function GetTenderListProperties(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strLanguageCode As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strSortPropertyTagCode As String, ByRef dwRecordCount As Object, Optional ByVal fDescendingSort As Boolean = False) As DbDataReader
        ' strSortPropertyTagCode and fDescendingSort control ordering, and dwRecordCount returns
        ' the number of rows through ByRef.
        Dim services As New EntityServices(mEventManager)
        Return services.GetTenderListProperties(strApplication, strDatabaseGUID, strProjectGUID, strEntityGUID, strLanguageCode, strUserLogon, strUserPassword, strSortPropertyTagCode, dwRecordCount, fDescendingSort, True)
    End Function

    ''' <summary>
    ''' Gets SFB and location for all entities in a tenderlist
    ''' </summary>
    Public Function GetTenderListPropScopeAndLocation(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strLanguageCode As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strSortPropertyTagCode As String, ByRef dwRecordCount As Object, Optional ByVal fDescendingSort As Boolean = False) As DbDataReader
        ' Same parameter list as GetTenderListProperties, routed to the service method that
        ' returns scope and location data instead.
        Dim services As New EntityServices(mEventManager)
        Return services.GetTenderListPropScopeAndLocation(strApplication, strDatabaseGUID, strProjectGUID, strEntityGUID, strLanguageCode, strUserLogon, strUserPassword, strSortPropertyTagCode, dwRecordCount, fDescendingSort, True)
    End Function

    Public Function SearchEntities3(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strProjectGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strName As String, ByVal strSFB As String, ByVal strLanguageCode As String, ByVal strEntityType As String, ByVal vPropSearch As Object, ByVal strSortPropertyTagCode As String, ByVal dwCurrPage As Integer, ByRef dwRecordCount As Object, ByRef dwPageSize As Object, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strWorkGUID As String = "", Optional ByVal strStatusType As ArrayList = Nothing) As DbDataReader
        ' strStatusType is an ArrayList here, not the single string used by SearchTenderList. It
        ' defaults to Nothing, which is forwarded unchanged.
        Dim services As New EntityServices(mEventManager)
        Return services.SearchEntities3(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strSFB, strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordCount, dwPageSize, fDescendingSort, strWorkGUID, strStatusType, True)
    End Function

    Public Function CreateRegistryNode(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal NodeKey As String, ByVal Parent As String, ByVal NodeText As String, ByVal publicCall As Boolean) As Object
        ' No logon or password is taken. publicCall comes from the caller, and the service's
        ' untyped result is returned as is.
        Dim services As New EntityServices(mEventManager)
        Return services.CreateRegistryNode(strApplication, strDatabaseGUID, NodeKey, Parent, NodeText, publicCall)
    End Function

    ''' <summary>
    ''' Deprecated use SearchEntities3 instead
    ''' 
    ''' Used by MUCC to search for entities
    ''' </summary>
    Public Function SearchEntities2(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strProjectGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strName As String, ByVal strSFB As String, ByVal strLanguageCode As String, ByVal strEntityType As String, ByVal vPropSearch As Object, ByVal strSortPropertyTagCode As String, ByVal dwCurrPage As Integer, ByRef dwRecordsCount As Object, ByRef dwPagesCount As Object, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strWorkGUID As String = "") As DbDataReader
        ' Differs from SearchEntities3 in naming its ByRef outputs records and pages count, and in
        ' having no status filter.
        Dim services As New EntityServices(mEventManager)
        Return services.SearchEntities2(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strSFB, strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, strWorkGUID, True)
    End Function

    ''' <summary>
    ''' Gets entity details for presentation
    ''' </summary>
    Public Function SearchDetails(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strProjectGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strName As String, ByVal strLanguageCode As String, ByVal strEntityType As String, ByVal strSelectedEntityGUID As String, ByVal vPropSearch As Object, ByVal strSortPropertyTagCode As String, ByVal dwCurrPage As Integer, ByRef dwRecordsCount As Object, ByRef dwPagesCount As Object, Optional ByVal fDescendingSort As Boolean = False) As DbDataReader
        ' strSelectedEntityGUID is forwarded with the search criteria, and the page and count
        ' outputs are ByRef as in the other searches.
        Dim services As New EntityServices(mEventManager)
        Return services.SearchDetails(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strLanguageCode, strEntityType, strSelectedEntityGUID, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, True)
    End Function

    ''' <summary>
    ''' Saves root data
    ''' </summary>
    ''' <returns>date saved</returns>
    ''' <remarks>Lets call date saved seqno in our database world</remarks>
    Public Function SaveRootEntity(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strLanguageCode As String, ByRef strProjectGUID As String, ByVal vData As Object, ByVal FullSave As Boolean, ByVal rootDocData As IndexDocData) As DateTime
        ' strProjectGUID is ByRef and forwarded ByRef, so a project GUID set by the service
        ' reaches the caller. The returned DateTime is the save sequence value.
        Dim services As New EntityServices(mEventManager)
        ' The try block only wraps the service call, so a failure while building EntityServices is
        ' not logged here.
        Try
            Return services.SaveRootEntity(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLanguageCode, strProjectGUID, vData, FullSave, True, rootDocData)
        Catch ex As Exception
            ' The full exception text and stack trace are written to the error log group before
            ' the exception leaves this method.
            LogCallback.DefaultInstance.Log(ex.ToString & ex.StackTrace.ToString, Enums.enmLogGroup.Error)
            ' Callers receive a plain Exception whose message is the original exception's text,
            ' with the original kept as InnerException. A catch for the original exception type no
            ' longer matches here.
            Throw New Exception(ex.ToString(), ex)
        End Try
    End Function

    ''' <summary>
    ''' Overload without index document data; it forwards Nothing for rootDocData and otherwise
    ''' behaves like the overload above, logging and wrapping exceptions the same way.
    ''' </summary>
    Public Function SaveRootEntity(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strLanguageCode As String, ByRef strProjectGUID As String, ByVal vData As Object, ByVal FullSave As Boolean) As DateTime
        Dim services As New EntityServices(mEventManager)
        Try
            ' Nothing is passed in the rootDocData position, so the service gets no index document
            ' data for this save.
            Return services.SaveRootEntity(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLanguageCode, strProjectGUID, vData, FullSave, True, Nothing)
        Catch ex As Exception
            ' Same logging as the overload above: exception text plus stack trace, error log
            ' group.
            LogCallback.DefaultInstance.Log(ex.ToString & ex.StackTrace.ToString, Enums.enmLogGroup.Error)
            ' Wrapped the same way as above, so both overloads raise the same kind of exception to
            ' callers.
            Throw New Exception(ex.ToString(), ex)
        End Try
    End Function

    Public Function ReadProjects(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String) As DbDataReader
        ' Returns the service's project reader for the given database credentials.
        Dim services As New DatabaseServices
        Return services.ReadProjects(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, True)
    End Function

    Public Function ReadStaticData(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strPassword As String, ByVal dwStaticStructType As DatabaseServices.enmStaticStructType) As DbDataReader
        ' dwStaticStructType is an enum from DatabaseServices, so callers must use that type's
        ' values to pick which static structure is read.
        Dim services As New DatabaseServices
        Return services.ReadStaticData(strApplication, strDatabaseGUID, strUserLogon, strPassword, dwStaticStructType, True)
    End Function

    Public Function ReadStaticDataLanguage(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strPassword As String, ByVal dwStaticStructLanguageType As DatabaseServices.enmStaticStructLanguageType, Optional ByVal strLanguageCode As String = "") As DbDataReader
        ' strLanguageCode defaults to an empty string, which is forwarded unchanged.
        Dim services As New DatabaseServices
        Return services.ReadStaticDataLanguage(strApplication, strDatabaseGUID, strUserLogon, strPassword, dwStaticStructLanguageType, strLanguageCode, True)
    End Function

    Public Function ReadChildEntities(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal UserLogon As String, ByVal UserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strRoleKeys As String) As DbDataReader
        ' strRoleKeys is forwarded as one string, so any splitting of several role keys happens in
        ' the service.
        Dim services As New EntityServices(mEventManager)
        Return services.ReadChildEntities(strApplication, strDatabaseGUID, UserLogon, UserPassword, strProjectGUID, strEntityGUID, strRoleKeys, True)
    End Function

    Public Function ReadChildEntities2(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal UserLogon As String, ByVal UserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strLanguageCode As String, ByVal strRoleKeys As String) As DbDataReader
        ' Same as ReadChildEntities plus a language code, which is inserted before strRoleKeys.
        Dim services As New EntityServices(mEventManager)
        Return services.ReadChildEntities2(strApplication, strDatabaseGUID, UserLogon, UserPassword, strProjectGUID, strEntityGUID, strLanguageCode, strRoleKeys, True)
    End Function

    Public Function ReadChildLinks(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal UserLogon As String, ByVal UserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strRoleKeys As String) As DbDataReader
        ' Takes the same arguments as ReadChildEntities but reads the links rather than the child
        ' entities.
        Dim services As New EntityServices(mEventManager)
        Return services.ReadChildLinks(strApplication, strDatabaseGUID, UserLogon, UserPassword, strProjectGUID, strEntityGUID, strRoleKeys, True)
    End Function

    Public Function ReadEntity(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal UserLogon As String, ByVal UserPassword As String, ByVal strEntityGUID As String, ByVal strProjectGUID As String) As DbDataReader
        Dim reader As DbDataReader
        Dim services As New EntityServices(mEventManager)
        ' The entity GUID comes before the project GUID in this signature, and that order is kept
        ' when calling the service.
        reader = services.ReadEntity(strApplication, strDatabaseGUID, UserLogon, UserPassword, strEntityGUID, strProjectGUID, True)
        ' Assigning to the function name sets the return value, the same as Return reader.
        ReadEntity = reader
    End Function

    Public Function ReadEntity2(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal UserLogon As String, ByVal UserPassword As String, ByVal strEntityGUID As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String) As DbDataReader
        Dim reader As DbDataReader
        Dim services As New EntityServices(mEventManager)
        ' Same as ReadEntity, with the language code added before the fixed True flag.
        reader = services.ReadEntity2(strApplication, strDatabaseGUID, UserLogon, UserPassword, strEntityGUID, strProjectGUID, strLanguageCode, True)
        ' Sets the return value through the function name, as in ReadEntity.
        ReadEntity2 = reader
    End Function

    Public Function ReadTextStream(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strPropertyTagCode As String, ByVal strLanguageCode As String) As Object
        Dim services As New EntityServices(mEventManager)
        ' strPropertyTagCode picks which stored text property is read for the entity, and the
        ' result comes back as an untyped Object.
        Return services.ReadTextStream(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strPropertyTagCode, strLanguageCode, True)
    End Function

    Public Function ReadByteStream(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strPropertyTagCode As String, ByVal strLanguageCode As String) As Object
        Dim services As New EntityServices(mEventManager)
        ' Same arguments as ReadTextStream, routed to the service method for binary content.
        Return services.ReadByteStream(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strPropertyTagCode, strLanguageCode, True)
    End Function

    Public Function GetProjectSubFolder(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String, Optional ByVal fPublicCall As Boolean = False) As DbDataReader
        Dim services As New EntityServices(mEventManager)
        ' fPublicCall defaults to False, so unless the caller sets it, this is one of the few
        ' wrappers that does not pass True.
        Return services.GetProjectSubFolder(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode, fPublicCall)
    End Function

    Public Function Connect(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strPassword As String) As DbDataReader
        Dim services As New DatabaseServices
        ' Connecting calls GetUserCredentials, so the reader returned is whatever credential data
        ' the service finds for this logon and password.
        Return services.GetUserCredentials(strApplication, strDatabaseGUID, strUserLogon, strPassword, True)
    End Function

    Public Function ReadDatabases(ByVal strApplication As String) As DbDataReader
        Dim objRegistryServices As RegistryServices

        ' Built by late-bound COM creation through the ProgId string, not with New. This depends
        ' on that ProgId being registered and on the created object supporting RegistryServices.
        objRegistryServices = CreateObject("KernelData.RegistryServices")
        ' The result is set through the function name; the reader comes straight from the registry
        ' service.
        ReadDatabases = objRegistryServices.ReadDatabases(strApplication, True)

    End Function

    Public Function ReadDomainDatabases(ByVal strApplication As String, ByVal strDomain As String) As DbDataReader
        ' Unlike ReadDatabases, the registry service here is built directly with New, so no COM
        ' registration is needed.
        Dim services As New RegistryServices
        Return services.ReadDomainDatabases(strApplication, strDomain, True)
    End Function

    ''' <summary>
    ''' This function takes the same parameters as SearchEntities3
    ''' The difference is that it also take a strEntityGUID. All 
    ''' revisions of the entity identified by this parameter are checked
    ''' against the search criteria. The first revisions matching the
    ''' criteria are then send back.
    ''' 
    ''' This is the function that is used for SFB searches in MUCC.
    ''' </summary>
    Public Function SearchRevisedEntities(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strName As String, ByVal strSFB As String, ByVal strLanguageCode As String, ByVal strEntityType As String, ByVal vPropSearch As Object, ByVal strSortPropertyTagCode As String, ByVal dwCurrPage As Integer, ByRef dwRecordCount As Object, ByRef dwPageSize As Object, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strWorkGUID As String = "", Optional ByVal strStatusTypes As ArrayList = Nothing, Optional ByVal fPublicCall As Boolean = False) As DbDataReader
        Dim services As New EntityServices(mEventManager)
        ' fPublicCall comes from the caller and defaults to False. strStatusTypes is an ArrayList
        ' that defaults to Nothing. Both are forwarded unchanged.
        Return services.SearchRevisedEntities(strApplication, strDatabaseGUID, strProjectGUID, strEntityGUID, strUserLogon, strUserPassword, strName, strSFB, strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordCount, dwPageSize, fDescendingSort, strWorkGUID, strStatusTypes, fPublicCall)
    End Function

    Public Function DeleteProject(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strProjectGUID As String) As Boolean
        Dim services As New EntityServices(mEventManager)
        ' Forwards the project GUID with the fixed True flag; the Boolean result comes from
        ' EntityServices.DeleteProject.
        Return services.DeleteProject(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, True)
    End Function

    Public Function SearchIndexes(ByVal term As String) As IndexDocData()()

    End Function


    ''' <summary>
    ''' The only constructor requires an EventManager, so an instance cannot be made without one.
    ''' </summary>
    Public Sub New(ByVal eventManager As EventManager)
        ' Stored once here and never reassigned, so it is the manager every EntityServices built
        ' by this object receives.
        Me.mEventManager = eventManager
    End Sub
End Class
