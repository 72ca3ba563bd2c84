' Wraps one PublicServices instance in a MarshalByRefObject, so remote callers work through a
' proxy while each call runs where the object was created. The constructor builds the
' PublicServices that the instance owns from the default EventManager, and most members forward
' their arguments to it in order. Several members scope the call in a Utility.NodeTimer. Some turn
' the returned DbDataReader into a DataTable through ReaderToDataTable, which reads the reader to
' its end and closes it, while the rest pass the reader back untouched. SearchIndexes instead
' queries the IndexManager held in the shared mIndexer.
Imports NodeLib


Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports CoreLab.MySql
Imports log4net


''' <summary>
''' The GAPS kernel. Procedures that should be offered by a GAPS kernel
''' </summary>
''' <remarks></remarks>
Public Class RemotePublicServices
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Assigned once in New. Every forwarding member calls through it, so all calls on one remote
    ''' instance reach this single PublicServices.
    ''' </summary>
    Private mService As PublicServices
    ''' <summary>
    ''' Shared by all instances and never assigned in this class. SearchIndexes calls it directly,
    ''' so it must hold an IndexManager before any caller uses SearchIndexes.
    ''' </summary>
    Public Shared mIndexer As IndexManager
    Private mStopWatch As Utility.Stopwatch
    Private mWatch As Utility.Watch

    ''' <summary>
    ''' Like most members, each call carries the application, database GUID, logon and password,
    ''' because this class keeps no session between calls. The reader goes back unread and unclosed,
    ''' so the caller owns reading and closing it.
    ''' </summary>
    Public Function CollectData(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String, strProjectGUID As String, entitiesToCollect As String()) As DbDataReader
        Return mService.CollectData(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, entitiesToCollect)
    End Function

    Public Function RemoveUser(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                        strUserPassword As String, strUserGUID As String) As Boolean
        Return mService.RemoveUser(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strUserGUID)
    End Function

    ''' <summary>
    ''' Takes and returns a plain Object and forwards it without inspection.
    ''' </summary>
    Public Function Command_Renamed(vCommand As Object) As Object
        Return mService.Command_Renamed(vCommand)
    End Function

    ''' <summary>
    ''' Ping and CurrentVersion take no arguments and run without a NodeTimer scope.
    ''' </summary>
    Public Function Ping() As String
        Return mService.Ping()
    End Function

    Public Function ExistsSfbRevision(strApplication As String, strDatabaseGUID As String,
                                                strUserLogon As String, strUserPassword As String,
                                                strProjectGUID As String, strEntityGUID As String,
                                                strSfbRegistryKey As String, strSfbRevisionNo As String) As Boolean
        Return mService.ExistsSfbRevision(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strSfbRegistryKey, strSfbRevisionNo)
    End Function

    ''' <summary>
    ''' statusType is forwarded as an empty string when omitted. dwStartValue is passed through
    ''' unchanged as an Integer.
    ''' </summary>
    Public Function GetNewSfbRevision(strApplication As String, strDatabaseGUID As String,
                                      strUserLogon As String, strUserPassword As String,
                                      strProjectGUID As String, strSfbRegistryKey As String, dwStartValue As Integer, Optional statusType As String = "") As Integer
        Return mService.GetNewSfbRevision(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strSfbRegistryKey, dwStartValue, statusType)
    End Function

    Public Function GetLocationID(strApplication As String) As Object
        Return mService.GetLocationID(strApplication)
    End Function

    ''' <summary>
    ''' This overload takes eight arguments, an entity type and name plus publiccall, and returns
    ''' Boolean. The six-argument overload below takes an entity GUID and returns Object, and the
    ''' argument list alone decides which one a caller reaches.
    ''' </summary>
    Public Function EntityExists(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                       strUserPassword As String, strProjectGUID As String, strEntityType As String,
                                       strEntityName As String, publiccall As Boolean) As Boolean
        Return mService.EntityExists(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityType, strEntityName, publiccall)
    End Function

    Public Function EntityExists(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String, strProjectGUID As String, strEntityGUID As String) As Object
        Return mService.EntityExists(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID)
    End Function

    Public Function GetWorkTypes(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                  strUserPassword As String, strProjectGUID As String, strLanguageCode As String) As DbDataReader
        Return mService.GetWorkTypes(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode)
    End Function

    Public Function GetWorkAndTenderlistTypes(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                  strUserPassword As String, strProjectGUID As String, strLanguageCode As String) As DbDataReader
        Return mService.GetWorkAndTenderlistTypes(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode)
    End Function

    Public Function GetWorkAndDocumentTypes(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                 strUserPassword As String, strProjectGUID As String, strLanguageCode As String) As DbDataReader
        Return mService.GetWorkAndDocumentTypes(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode)
    End Function

    Public Function CurrentVersion() As String
        Return mService.CurrentVersion()
    End Function

    ''' <summary>
    ''' Forwards a fixed True as the sixth argument, so remote callers cannot choose that value, and
    ''' no logon or password is passed.
    ''' </summary>
    Public Function CreateRegistryNode(strApplication As String, strDatabaseGUID As String, NodeKey As String, Parent As String, NodeText As String) As Object
        Return mService.CreateRegistryNode(strApplication, strDatabaseGUID, NodeKey, Parent, NodeText, True)
    End Function

    ''' <summary>
    ''' dwRecordsCount and dwPagesCount are ByRef Object, so any values the service writes into them
    ''' are marshalled back to the remote caller together with the result.
    ''' </summary>
    Public Function SearchFilesByType(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String, strLanguageCode As String,
                            strProjectGUID As String, strFileExt As String, ByRef dwRecordsCount As Object,
                            ByRef dwPagesCount As Object, dwCurrPage As Integer) As Object
        Return mService.SearchFilesByType(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLanguageCode, strProjectGUID, strFileExt, dwRecordsCount, dwPagesCount, dwCurrPage)
    End Function

    Public Function GetFileTypeCount(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String,
                            strProjectGUID As String) As DbDataReader
        Return mService.GetFileTypeCount(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID)
    End Function

    ''' <summary>
    ''' Takes the same parameters as the GUID overload of EntityExists but calls a separate service
    ''' member, CheckEntityExists.
    ''' </summary>
    Public Function CheckEntityExists(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                       strUserPassword As String, strProjectGUID As String, strEntityGUID As String) As Object
        Return mService.CheckEntityExists(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID)
    End Function
    ''' <summary>
    ''' vData crosses the remoting boundary, so the ArrayList and every element in it must be
    ''' serializable for the call to reach the service.
    ''' </summary>
    Public Function SaveProjectUsers(strApplication As String, strDatabaseGUID As String,
                                     strUserLogon As String, strUserPassword As String,
                                     strProjectGUID As String, vData As ArrayList) As Boolean
        Return mService.SaveProjectUsers(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, vData)
    End Function
    ''' <summary>
    ''' The caller's strUserLogon and strUserPassword are distinct from strLogon and strPassword,
    ''' the values being saved. strPassword is typed Object and is forwarded without conversion.
    ''' </summary>
    Public Function SaveUser(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String, strUserGUID As String,
                                  strLogon As String, strPassword As Object, strFullName As String, fDeleted As Boolean, strUserStamp As String,
                                  dwSecurityLevel As Integer) As Boolean
        Return mService.SaveUser(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strUserGUID, strLogon, strPassword, strFullName, fDeleted, strUserStamp, dwSecurityLevel)
    End Function

    Public Function ReadProjectUsers(strApplication As String, strDatabaseGUID As String,
                                      strUserLogon As String, strUserPassword As String, strProjectGUID As String) As DbDataReader
        Return mService.ReadProjectUsers(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID)
    End Function
    Public Function ReadUsers(strApplication As String, strDatabaseGUID As String,
                              strUserLogon As String, strUserPassword As String) As DbDataReader
        ' Returning inside the Using block disposes the NodeTimer as soon as the service returns
        ' the reader. The timer scope therefore covers producing the reader but not the caller
        ' reading its rows.
        Using New Utility.NodeTimer()
            Return mService.ReadUsers(strApplication, strDatabaseGUID, strUserLogon, strUserPassword)

        End Using
    End Function

    ''' <summary>
    ''' strEntreprise is forwarded as an empty string when omitted.
    ''' </summary>
    Public Function GetSFBCount(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                      strUserPassword As String, strProjectGUID As String, strEntityType As String, strLanguageCode As String, Optional strEntreprise As String = "") As DbDataReader
        Return mService.GetSFBCount(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityType, strLanguageCode, strEntreprise)
    End Function

    Public Function GetEntityDocumentData(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String, strProjectGUID As String, strEntityGUID As String,
                            strLanguageCode As String, fGetLargePicture As Boolean, fGetThumbPicture As Boolean, strStaticChaptersKey As String) As DbDataReader
        Return mService.GetEntityDocumentData(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strLanguageCode, fGetLargePicture, fGetThumbPicture, strStaticChaptersKey)
    End Function

    ''' <summary>
    ''' A Sub, so no result reaches the caller. strEntityGUID is typed Object while the other
    ''' identifiers are strings.
    ''' </summary>
    Public Sub SetShareStatus(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String,
                                     strEntityGUID As Object, fShare As Boolean)
        mService.SetShareStatus(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strEntityGUID, fShare)
    End Sub

    Public Function DeleteEntity(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                      strUserPassword As String, strProjectGUID As String, strEntityGUID As String) As Boolean
        Return mService.DeleteEntity(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID)
    End Function

    ''' <summary>
    ''' Takes exactly the same parameters as DeleteEntity but calls the separate service member
    ''' DeleteEntityHard.
    ''' </summary>
    Public Function DeleteEntityHard(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                     strUserPassword As String, strProjectGUID As String, strEntityGUID As String) As Boolean
        Return mService.DeleteEntityHard(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID)
    End Function

    ''' <summary>
    ''' The link, its project, the parent link and the parent project are separate arguments, and
    ''' fChildIsRoot is forwarded as the last one.
    ''' </summary>
    Public Function DeleteLink(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String, strLinkID As String, strProjectGUID As String, strParentLinkID As String, strParentProjectGUID As String, fChildIsRoot As Boolean) As Boolean
        Return mService.DeleteLink(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLinkID, strProjectGUID, strParentLinkID, strParentProjectGUID, fChildIsRoot)
    End Function
    ''' <summary>
    ''' When omitted, dwSortOrder is 0 and fSetComplete is False. All fifteen values are forwarded
    ''' in declaration order inside a NodeTimer scope.
    ''' </summary>
    Public Function SaveLink(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strUserPassword As String,
                             strLinkID As String, strProjectGUID As String, strRootEntityGUID As String, strRootEntityProjectGUID As String, strChildEntityGUID As String, strChildProjectGUID As String,
                             strParentLinkGUID As String, strParentProjectGUID As String, strRoleType As String,
                             Optional dwSortOrder As Integer = 0, Optional fSetComplete As Boolean = False) As Boolean
        Using New Utility.NodeTimer()
            Return mService.SaveLink(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLinkID, strProjectGUID, strRootEntityGUID, strRootEntityProjectGUID, strChildEntityGUID, strChildProjectGUID, strParentLinkGUID,
                                 strParentProjectGUID, strRoleType, dwSortOrder, fSetComplete)

        End Using
    End Function
    ''' <summary>
    ''' Runs without a NodeTimer and returns the reader itself. dwRecordCount and dwPageSize are
    ''' ByRef, so values the service sets come back to the caller.
    ''' </summary>
    Public Function SearchTenderList(strApplication As String, strDatabaseGUID As String, strProjectGUID As String,
                                strUserLogon As String, strUserPassword As String, strName As String, strSFB As String, strLanguageCode As String,
                                strEntityType As String, vPropSearch As Object, strSortPropertyTagCode As String,
                                dwCurrPage As Integer, ByRef dwRecordCount As Object, ByRef dwPageSize As Object, Optional fDescendingSort As Boolean = False, Optional strWorkGUID As String = "", Optional strStatusType As String = "", Optional bIncludeScopeAndLocation As Boolean = False) As DbDataReader
        Return mService.SearchTenderList(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strSFB,
                                 strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage,
                                 dwRecordCount, dwPageSize, fDescendingSort, strWorkGUID, strStatusType, bIncludeScopeAndLocation)
    End Function

    ''' <summary>
    ''' GetTenderListProperties and GetTenderListPropScopeAndLocation share this signature and
    ''' differ only in the service member they call.
    ''' </summary>
    Public Function GetTenderListProperties(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strEntityGUID As String, strLanguageCode As String, strUserLogon As String, strUserPassword As String, strSortPropertyTagCode As String, ByRef dwRecordCount As Object, Optional fDescendingSort As Boolean = False) As DbDataReader
        Return mService.GetTenderListProperties(strApplication, strDatabaseGUID, strProjectGUID, strEntityGUID, strLanguageCode, strUserLogon, strUserPassword, strSortPropertyTagCode, dwRecordCount, fDescendingSort)
    End Function
    Public Function GetTenderListPropScopeAndLocation(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strEntityGUID As String, strLanguageCode As String, strUserLogon As String, strUserPassword As String, strSortPropertyTagCode As String, ByRef dwRecordCount As Object, Optional fDescendingSort As Boolean = False) As DbDataReader
        Return mService.GetTenderListPropScopeAndLocation(strApplication, strDatabaseGUID, strProjectGUID, strEntityGUID, strLanguageCode, strUserLogon, strUserPassword, strSortPropertyTagCode, dwRecordCount, fDescendingSort)
    End Function
    ''' <summary>
    ''' Because ReaderToDataTable runs inside the Using block, the NodeTimer scope here covers both
    ''' the search and reading every row into the table. strStatusTypes is Nothing when omitted.
    ''' </summary>
    Public Function SearchEntities3(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strUserLogon As String, strUserPassword As String, strName As String, strSFB As String, strLanguageCode As String, strEntityType As String, vPropSearch As Object, strSortPropertyTagCode As String, dwCurrPage As Integer, ByRef dwRecordCount As Object, ByRef dwPageSize As Object, Optional fDescendingSort As Boolean = False, Optional strWorkGUID As String = "", Optional strStatusTypes As ArrayList = Nothing) As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.SearchEntities3(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strSFB, strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordCount, dwPageSize, fDescendingSort, strWorkGUID, strStatusTypes))
        End Using
    End Function

    ''' <summary>
    ''' Same conversion as SearchEntities3, but without a status list, and with counts named
    ''' dwRecordsCount and dwPagesCount.
    ''' </summary>
    Public Function SearchEntities2(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strUserLogon As String,
                                    strUserPassword As String, strName As String, strSFB As String, strLanguageCode As String,
                                    strEntityType As String, vPropSearch As Object, strSortPropertyTagCode As String, dwCurrPage As Integer,
                                    ByRef dwRecordsCount As Object, ByRef dwPagesCount As Object, Optional fDescendingSort As Boolean = False, Optional strWorkGUID As String = "") As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.SearchEntities2(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strSFB, strLanguageCode,
                                                   strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, strWorkGUID))

        End Using
    End Function

    ''' <summary>
    ''' Unlike SearchEntities2 and SearchEntities3, the result stays a DbDataReader, so the timer
    ''' scope ends before any rows are read.
    ''' </summary>
    Public Function SearchDetails(strApplication As String, strDatabaseGUID As String, strProjectGUID As String,
                                      strUserLogon As String, strUserPassword As String, strName As String,
                                      strLanguageCode As String, strEntityType As String,
                                      strSelectedEntityGUID As String, vPropSearch As Object,
                                      strSortPropertyTagCode As String, dwCurrPage As Integer, ByRef dwRecordsCount As Object,
                                      ByRef dwPagesCount As Object, Optional fDescendingSort As Boolean = False) As DbDataReader
        Using New Utility.NodeTimer()
            Return mService.SearchDetails(strApplication, strDatabaseGUID, strProjectGUID, strUserLogon, strUserPassword, strName, strLanguageCode, strEntityType,
                                      strSelectedEntityGUID, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort)

        End Using
    End Function
    ''' <summary>
    ''' strProjectGUID is ByRef, so a value the service writes into it returns to the caller, and
    ''' the service's Date result is returned. This overload also forwards rootDocData.
    ''' </summary>
    Public Function SaveRootEntity(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                   strUserPassword As String, strLanguageCode As String, ByRef strProjectGUID As String,
                                   vData As Object, FullSave As Boolean, rootDocData As IndexDocData) As Date


        Using New Utility.NodeTimer()


            Return mService.SaveRootEntity(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLanguageCode, strProjectGUID, vData, FullSave, rootDocData)

        End Using

    End Function
    ''' <summary>
    ''' Same as the overload above without rootDocData; it calls the eight-argument service
    ''' overload.
    ''' </summary>
    Public Function SaveRootEntity(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                   strUserPassword As String, strLanguageCode As String, ByRef strProjectGUID As String,
                                   vData As Object, FullSave As Boolean) As Date


        Using New Utility.NodeTimer()


            Return mService.SaveRootEntity(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strLanguageCode, strProjectGUID, vData, FullSave)

        End Using

    End Function
    ''' <summary>
    ''' Four trailing optionals default to False, an empty string, Nothing and False. fPublicCall is
    ''' forwarded last, after the status list.
    ''' </summary>
    Public Function SearchRevisedEntities(strApplication As String, strDatabaseGUID As String, strProjectGUID As String, strEntityGUID As String,
                                strUserLogon As String, strUserPassword As String, strName As String, strSFB As String, strLanguageCode As String,
                                strEntityType As String, vPropSearch As Object, strSortPropertyTagCode As String, dwCurrPage As Integer,
                                ByRef dwRecordCount As Object, ByRef dwPageSize As Object,
                                Optional fDescendingSort As Boolean = False, Optional strWorkGUID As String = "",
                                Optional strStatusTypes As ArrayList = Nothing, Optional fPublicCall As Boolean = False) _
            As DbDataReader

        Using New Utility.NodeTimer()


            Return mService.SearchRevisedEntities(strApplication, strDatabaseGUID, strProjectGUID, strEntityGUID, strUserLogon, strUserPassword, strName, strSFB,
                                       strLanguageCode, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage,
                                       dwRecordCount, dwPageSize, fDescendingSort, strWorkGUID, strStatusTypes, fPublicCall)

        End Using

    End Function
    ''' <summary>
    ''' The projects reader is read into a DataTable and closed before the NodeTimer scope ends.
    ''' </summary>
    Public Function ReadProjects(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                      strUserPassword As String) As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.ReadProjects(strApplication, strDatabaseGUID, strUserLogon, strUserPassword))
        End Using
    End Function

    ''' <summary>
    ''' dwStaticStructType is a DatabaseServices.enmStaticStructType value and selects which static
    ''' data the service reads.
    ''' </summary>
    Public Function ReadStaticData(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strPassword As String,
                              dwStaticStructType As DatabaseServices.enmStaticStructType) As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.ReadStaticData(strApplication, strDatabaseGUID, strUserLogon, strPassword, dwStaticStructType))
        End Using
    End Function

    ''' <summary>
    ''' strLanguageCode is forwarded as an empty string when omitted.
    ''' </summary>
    Public Function ReadStaticDataLanguage(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strPassword As String, dwStaticStructLanguageType As DatabaseServices.enmStaticStructLanguageType, Optional strLanguageCode As String = "") As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.ReadStaticDataLanguage(strApplication, strDatabaseGUID, strUserLogon, strPassword, dwStaticStructLanguageType, strLanguageCode))
        End Using
    End Function

    Public Function ReadChildEntities(strApplication As String, strDatabaseGUID As String, UserLogon As String,
                                      UserPassword As String, strProjectGUID As String,
                                      strEntityGUID As String, strRoleKeys As String) As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.ReadChildEntities(strApplication, strDatabaseGUID, UserLogon, UserPassword, strProjectGUID, strEntityGUID, strRoleKeys))
        End Using
    End Function
    ''' <summary>
    ''' Same as ReadChildEntities but also forwards strLanguageCode, which sits before strRoleKeys.
    ''' </summary>
    Public Function ReadChildEntities2(strApplication As String, strDatabaseGUID As String, UserLogon As String,
                                   UserPassword As String, strProjectGUID As String,
                                   strEntityGUID As String, strLanguageCode As String, strRoleKeys As String) As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.ReadChildEntities2(strApplication, strDatabaseGUID, UserLogon, UserPassword, strProjectGUID, strEntityGUID, strLanguageCode, strRoleKeys))
        End Using
    End Function
    ''' <summary>
    ''' Same arguments as ReadChildEntities, routed to the service's ReadChildLinks and converted
    ''' the same way.
    ''' </summary>
    Public Function ReadChildLinks(strApplication As String, strDatabaseGUID As String, UserLogon As String, UserPassword As String, strProjectGUID As String, strEntityGUID As String, strRoleKeys As String) As DataTable
        Using New Utility.NodeTimer()
            Return ReaderToDataTable(mService.ReadChildLinks(strApplication, strDatabaseGUID, UserLogon, UserPassword, strProjectGUID, strEntityGUID, strRoleKeys))
        End Using
    End Function
    ''' <summary>
    ''' Here strEntityGUID comes before strProjectGUID, the reverse of DeleteEntity, and is
    ''' forwarded in this same order.
    ''' </summary>
    Public Function ReadEntity(strApplication As String, strDatabaseGUID As String, UserLogon As String,
                               UserPassword As String, strEntityGUID As String, strProjectGUID As String) _
        As DbDataReader
        Using New Utility.NodeTimer()
            Return mService.ReadEntity(strApplication, strDatabaseGUID, UserLogon, UserPassword, strEntityGUID, strProjectGUID)
        End Using
    End Function

    Public Function ReadEntity2(strApplication As String, strDatabaseGUID As String, UserLogon As String,
                               UserPassword As String, strEntityGUID As String, strProjectGUID As String,
                               strLanguageCode As String) _
         As DbDataReader
        Using New Utility.NodeTimer()
            Return mService.ReadEntity2(strApplication, strDatabaseGUID, UserLogon, UserPassword, strEntityGUID, strProjectGUID, strLanguageCode)
        End Using
    End Function

    ''' <summary>
    ''' ReadTextStream runs without a timer, while ReadByteStream below uses one. Both return
    ''' whatever Object the service produces.
    ''' </summary>
    Public Function ReadTextStream(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                      strUserPassword As String, strProjectGUID As String, strEntityGUID As String,
                                      strPropertyTagCode As String, strLanguageCode As String) As Object
        Return mService.ReadTextStream(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strPropertyTagCode, strLanguageCode)
    End Function

    Public Function ReadByteStream(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                      strUserPassword As String, strProjectGUID As String, strEntityGUID As String,
                                      strPropertyTagCode As String, strLanguageCode As String) As Object
        Using New Utility.NodeTimer()
            Return mService.ReadByteStream(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strEntityGUID, strPropertyTagCode, strLanguageCode)
        End Using
    End Function

    ''' <summary>
    ''' Forwards the logon and password and returns the service's reader unread.
    ''' </summary>
    Public Function Connect(strApplication As String, strDatabaseGUID As String, strUserLogon As String, strPassword As String) As DbDataReader
        Using New Utility.NodeTimer()
            Return mService.Connect(strApplication, strDatabaseGUID, strUserLogon, strPassword)
        End Using
    End Function

    ''' <summary>
    ''' Takes only the application name, with no database GUID or credentials.
    ''' </summary>
    Public Function ReadDatabases(strApplication As String) As DbDataReader
        Using New Utility.NodeTimer()
            Return mService.ReadDatabases(strApplication)
        End Using
    End Function

    ''' <summary>
    ''' Adds the domain name to the ReadDatabases arguments.
    ''' </summary>
    Public Function ReadDomainDatabases(strApplication As String, strDomain As String) As DbDataReader
        Using New Utility.NodeTimer()
            Return mService.ReadDomainDatabases(strApplication, strDomain)
        End Using
    End Function

    Public Function DeleteRegistryNode(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                          strPassword As String, nodekey As String) As Boolean
        Return mService.DeleteRegistryNode(strApplication, strDatabaseGUID, strUserLogon, strPassword, nodekey)
    End Function
    ''' <summary>
    ''' Converts to a DataTable but, unlike the other converting members, without a NodeTimer scope.
    ''' fPublicCall defaults to False.
    ''' </summary>
    Public Function GetProjectSubFolder(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                        strUserPassword As String, strProjectGUID As String, strLanguageCode As String, Optional fPublicCall As Boolean = False) As DataTable
        Return ReaderToDataTable(mService.GetProjectSubFolder(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID, strLanguageCode, fPublicCall))
    End Function

    Public Function DeleteProject(strApplication As String, strDatabaseGUID As String, strUserLogon As String,
                                         strUserPassword As String, strProjectGUID As String) As Boolean
        Return mService.DeleteProject(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, strProjectGUID)
    End Function

    ''' <summary>
    ''' Queries the shared mIndexer instead of mService and needs no credentials. The dictionary and
    ''' its IndexDocData arrays must be serializable to reach a remote caller.
    ''' </summary>
    Public Function SearchIndexes(searchTerm As String) As IDictionary(Of String, IndexDocData())
        Return mIndexer.Search(searchTerm)
    End Function

    ''' <summary>
    ''' mService is created first, so forwarding members can be used once construction ends. The
    ''' debugging log entry is written once for each instance created.
    ''' </summary>
    Public Sub New()
        mService = New PublicServices(EventManager.DefaultInstance)
        mWatch = New Utility.Watch("RemotePublicService")
        mStopWatch = New Utility.Stopwatch("RemotePublicService")
        LogCallback.DefaultInstance.Log("Created Remote Object", Enums.enmLogGroup.debugging)
    End Sub
    ''' <summary>
    ''' Copies a reader into a self-contained DataTable so the caller receives the rows, not an open
    ''' reader. reader must not be Nothing, since GetSchemaTable is called on it straight away.
    ''' </summary>
    Private Function ReaderToDataTable(reader As DbDataReader) As DataTable
        ' The schema table holds one row per result column, and each row's ColumnName and DataType
        ' values describe that column.
        Dim schemaTable As DataTable = reader.GetSchemaTable()

        ' Assigning to the function name makes the new table both the working variable and the
        ' value returned at End Function.
        ReaderToDataTable = New DataTable()
        For Each row As DataRow In schemaTable.Rows
            ' Two result columns with the same name make Columns.Add throw DuplicateNameException,
            ' because a DataTable keeps column names unique.
            ReaderToDataTable.Columns.Add(New DataColumn(CStr(row("ColumnName")), DirectCast(row("DataType"), Type)))
        Next

        Dim dataRow As DataRow
        ' The reader is consumed to the end and then closed. An empty result gives a table
        ' with all its columns and zero rows.
        Do While reader.Read()
            dataRow = ReaderToDataTable.NewRow()
            For i As Integer = 0 To reader.FieldCount - 1
                ' Values are stored by column name, and a null field arrives as DBNull.Value and
                ' is kept as it is. For example, 3 columns and 2 rows give 3 DataColumns and 2
                ' DataRows, each filled for i = 0 to 2.
                dataRow(reader.GetName(i)) = reader.GetValue(i)
            Next
            ReaderToDataTable.Rows.Add(dataRow)
        Loop
        ' Close runs once Read has returned False for the last row, so the reader is finished
        ' before the table is returned.
        reader.Close()
    End Function
End Class
