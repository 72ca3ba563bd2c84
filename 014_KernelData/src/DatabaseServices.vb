Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility

Imports Enums.enmLogGroup

<ProgId("DatabaseServices_NET.DatabaseServices")> _
Public Class DatabaseServices
    
    Public Sub SetShareStatus(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strEntityGUID As Object, ByVal fShare As Boolean, Optional ByVal fPublicCall As Boolean = False)

        Using conn As System.Data.Common.DbConnection = GetConnection( _
        strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            ExecuteSQL(conn, _
            "UPDATE Projects SET InternetShared = " & System.Math.Abs(CInt(fShare)) _
            & " WHERE ProjectGUID = '" & SqlText(strEntityGUID) & "'", False)

            If strEntityGUID = "DATABASE" Then
                If Not fShare Then
                    'Sletter bruger writecredentials og databaseknuden hvis den ikke skal deles.
                    DeleteFolder(strApplication + "\Databases", False, strDatabaseGUID)
                    SaveOption(strApplication, "InternetShared", 0, True, "\Databases\" + strDatabaseGUID, True)
                Else
                    'Skriver bruger writecredentials og databaseknuden hvis den skal deles.
                    SetDatabaseInfo(strApplication, strDatabaseGUID, "Description", GetDatabaseInfo(strApplication, strDatabaseGUID, "Description", False), True)
                    SetDatabaseInfo(strApplication, strDatabaseGUID, "DatabaseType", GetDatabaseInfo(strApplication, strDatabaseGUID, "DatabaseType", False), True)
                    SetDatabaseInfo(strApplication, strDatabaseGUID, "ServerName", GetDatabaseInfo(strApplication, strDatabaseGUID, "ServerName", False), True)
                    SetDatabaseInfo(strApplication, strDatabaseGUID, "DatabaseName", GetDatabaseInfo(strApplication, strDatabaseGUID, "DatabaseName", False), True)
                    SetDatabaseInfo(strApplication, strDatabaseGUID, "FileName", GetDatabaseInfo(strApplication, strDatabaseGUID, "FileName", False), True)
                    SetDatabaseInfo(strApplication, strDatabaseGUID, "UID", GetDatabaseInfo(strApplication, strDatabaseGUID, "UID", False), True)
                    SetDatabaseInfo(strApplication, strDatabaseGUID, "PWD", GetDatabaseInfo(strApplication, strDatabaseGUID, "PWD", False), True)
                    SaveOption(strApplication, "InternetShared", 1, True, "\Databases\" + strDatabaseGUID, True)
                End If
            End If

        End Using

    End Sub

    Public Function SetDomainShare(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, ByVal strDomain As String)

        SetShareStatus(strApplication, strDatabaseGUID, strUserLogon, strUserPassword, "DATABASE", True, False)
        SetDatabaseInfo(strApplication, strDatabaseGUID, "Domain", strDomain, True)

    End Function

    '/* Command
    '/* Identificerer om der er en speciel funktionalitet til layeret,
    '/* som ikke er defineret i denne klasse. Hvis fuktionaliteten
    '/* findes kaldes en speciel kommando som skal loades ind med et par væsentlige funktioner.
    '/* 1. den skal forstå alle basisparametre: users etc.
    '/* 2. svar på "hentkommando" skal returneres til klienten hvis den findes, ellers skal der returneres falsk (afprøv).
    '/* Funktionen deklareres slet ikke i dette COM Interface og kaldes der derfor ikke fra her.
    '/* Deklareres kun hvis der er understøttelse af et eller andet, som ikke omfattes af interfacespecifikationerne.

    Public Function Command_Renamed(ByRef vCommand As Object, Optional ByVal fPublicCall As Boolean = False) As Object

        Dim Command As String
        Dim Value As String

        If Not IsArray(vCommand) Then
            vCommand = vCommand & ""

            Dim iPos As Integer
            iPos = InStr(vCommand, "|")

            If iPos <> 0 Then
                Command = Left(vCommand, iPos - 1)
                Value = Mid(vCommand, iPos + 1)
            Else
                Command = vCommand
                Value = ""
            End If
        Else
            Command = "ARRAY"
        End If

        Select Case UCase(Command)
            Case "LOGCONNECTIONS"

                If ReadOption("Velvotro", "LogConnections", False, "\settings", False) Then
                    Command_Renamed = True
                End If

            Case "USEDOMAINS"
                Command_Renamed = True
            Case "REMOVEUSER"
                Command_Renamed = True
            Case "SFBCHECK"
                Command_Renamed = True
        End Select

    End Function


    Public Function CleanUpChildEntities(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String) As Integer

        Dim cnt As Integer = 0
        Dim redo As Boolean
        Dim recordCount As Integer = 0
        Dim lastError As Exception = Nothing

        redo = True

        Using conn = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", False)

            Dim strSql As String = "SELECT count(*) as recordCount FROM (Entities LEFT JOIN ChildLinks ON (Entities.EntityGUID = ChildLinks.ChildEntityGUID) AND (Entities.ProjectGUID = ChildLinks.ChildProjectGUID)) INNER JOIN Registry ON Entities.EntityType = Registry.NodeKey WHERE (((ChildLinks.ChildProjectGUID) Is Null) AND ((Registry.ParentNodeKey)='REG_CHILDENTITIES'))"

            Using reader = ReturnDisconnectedSQL(conn, strSql, 0, 10, -1)
                reader.Read()
                recordCount = reader("recordCount")
            End Using

            strSql = "SELECT Entities.ProjectGUID, Entities.EntityGUID FROM (Entities LEFT JOIN ChildLinks ON (Entities.EntityGUID = ChildLinks.ChildEntityGUID) AND (Entities.ProjectGUID = ChildLinks.ChildProjectGUID)) INNER JOIN Registry ON Entities.EntityType = Registry.NodeKey WHERE (((ChildLinks.ChildProjectGUID) Is Null) AND ((Registry.ParentNodeKey)='REG_CHILDENTITIES'))"

            While redo And (cnt < recordCount)
                Using reader = ReturnDisconnectedSQL(conn, strSql, 0, 10, -1)
                    Try
                        redo = False

                        While reader.Read()
                            cnt = cnt + 1
                            ExecuteSQL(conn, "DELETE FROM EntityProperties WHERE ProjectGUID='" & reader("ProjectGUID") & "' " & "AND EntityGUID = '" & reader("EntityGUID") & "'", False)
                            ExecuteSQL(conn, "DELETE FROM Entities WHERE ProjectGUID='" & reader("ProjectGUID") & "' " & "AND EntityGUID = '" & reader("EntityGUID") & "'", False)
                        End While

                        CleanUpChildEntities = cnt
                    Catch ex As Exception
                        redo = True
                        lastError = ex
                    End Try
                End Using
            End While

            If redo And lastError IsNot Nothing Then
                Throw New Exception("Kunne ikke rydde op i underentiteter", lastError)
            End If
        End Using
    End Function

    Public Function GetDatabaseVersion(ByVal strApplication As String, ByVal strDatabaseGUID As String)

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", False)

            Dim strSQL As String = "SELECT EP1.ValueLong AS PROP_VER_MAJOR, EP2.ValueLong AS PROP_VER_MINOR, EP3.ValueLong AS PROP_VER_REVISION " _
            & "FROM EntityProperties EP1, EntityProperties EP2, EntityProperties EP3 " _
            & "WHERE EP1.EntityGUID = 'DATABASE' AND EP1.LanguageCode='DK' AND EP1.PropertyTagCode='PROP_VER_MAJOR' " _
            & "AND EP2.EntityGUID = EP1.EntityGUID AND EP2.LanguageCode = EP1.LanguageCode AND EP2.PropertyTagCode = 'PROP_VER_MINOR' " _
            & "AND EP3.EntityGUID = EP1.EntityGUID AND EP3.LanguageCode = EP1.LanguageCode AND EP3.PropertyTagCode = 'PROP_VER_REVISION' "

            Dim databaseInfoReader As DataTableReader = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)
            If databaseInfoReader.Read() Then
                LogCallback.DefaultInstance.Log("Major" + databaseInfoReader("PROP_VER_MAJOR").ToString() + " minor " + databaseInfoReader("PROP_VER_MINOR").ToString() + " revision " + databaseInfoReader("PROP_VER_REVISION").ToString(), Components.MODULE_DATABASESERVICES)
                Return CInt(VB6.Format(databaseInfoReader("PROP_VER_MAJOR"), "100") + VB6.Format(databaseInfoReader("PROP_VER_MINOR"), "00") + VB6.Format(databaseInfoReader("PROP_VER_REVISION").ToString.Substring(0, Math.Min(3, databaseInfoReader("PROP_VER_REVISION").ToString.Length)), "000"))
            End If
        End Using
    End Function

    Public Enum enmUserState
        usDeleted = -1
        usNew = 0
        usUpdated = 1
        ' The names Velvotro's Users uses.
        unknown = usDeleted
        add = usNew
        update = usUpdated
    End Enum

    <Serializable()> _
    Public Class UserInformation
        Public mUserGuid As String
        Public mUserState As enmUserState
        Public mUserSecurityLevel As Enums.enmAccessCredentials
    End Class

    '/* SaveProjectUsers
    '/* Denne funktion gemmer nye og ændrede brugerdata.
    '/* Indata layeret skal kende brugerniveauer.
    '/* Brugerniveauer:
    '/* enmBrugerdefineretNiveau > 0 .. enmFuldAdgang.
    '/* Denne funktion assumerer at der handles i et transaktionsniveau (ADODB) dvs.
    '/* dvs. der skal til slut udføres en "Update", der sender opdateringer til databasen.
    '/* Hvis denne metode findes skal denne kode ligge til sidst i funktionen: Update.
    '/* Inputparemetre
    '/* vUserData array, af brugere (Objects), skal indeholde properyen mUserGUID,mUserState og mUserSecurityLevel.
    '/* Processen:
    '/* Millimeterarbejdet ligger i layeret.

    Public Function SaveProjectUsers(ByVal strApplication As String, _
        ByVal strDatabaseGUID As String, _
        ByVal strUserLogon As String, _
        ByVal strUserPassword As String, _
        ByVal strProjectGUID As String, _
        ByVal vUserData As System.Collections.ArrayList, _
        Optional ByVal fPublicCall As Boolean = False) As Boolean

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            'start the transaction
            Using deleteScope As TransactionScope = New TransactionScope(conn)
                Try
                    For Each aUser As UserInformation In vUserData
                        Select Case aUser.mUserState
                            Case enmUserState.usDeleted
                                ExecuteSQL(conn, "DELETE FROM ProjectUsers WHERE ProjectGUID='" & SqlText(strProjectGUID) & "' AND UserGUID='" + SqlText(aUser.mUserGuid) + "'", False)
                            Case enmUserState.usUpdated
                                ExecuteSQL(conn, "UPDATE ProjectUsers SET SecurityLevel = " & aUser.mUserSecurityLevel & " WHERE ProjectGUID='" & SqlText(strProjectGUID) & "' AND UserGUID='" + SqlText(aUser.mUserGuid) + "'", False)
                            Case enmUserState.usNew
                                ExecuteSQL(conn, "INSERT INTO ProjectUsers(ProjectGUID, UserGUID, SecurityLevel) " & "VALUES ('" & SqlText(strProjectGUID) & "','" + SqlText(aUser.mUserGuid) + "', " & aUser.mUserSecurityLevel & ")", False)
                        End Select
                    Next

                    deleteScope.complete()
                    SaveProjectUsers = True
                    'Ledertype. Finished! on low level.
                Catch ex As Exception
                    Throw New Exception("Kunne ikke gemmme projektbrugere", ex)
                End Try
            End Using
        End Using
    End Function

    '/* SaveUser
    '/* Denne funktion deleger bruger opdatering via insert eller update til
    '/* databasen.
    '/* Updateparametre
    '/* Der er plads til et brugerguid, Win32 bruger, ISAPI bruger, Transactionbrugere (Dim subparameter As Anbu, - NTService),
    '/* navn, rettigheder.
    '/* Processen
    '/* Der kontrolleres om brugeren er ny og der laves en indsættelse i databasen.
    '/* Hvis der er tale om en allerede eksisterende bruger i databasen laves der i stedet en sletning eller updatering.
    Public Function SaveUser(ByVal strApplication As String, _
    ByVal strDatabaseGUID As String, _
    ByVal strUserLogon As String, _
    ByVal strUserPassword As String, _
    ByVal strUserGUID As String, _
    ByVal strLogon As String, _
    ByVal strPassword As Object, _
    ByVal strFullName As String, _
    ByVal fDeleted As Boolean, _
    ByVal strUserStamp As String, _
    ByVal dwSecurityLevel As Integer, _
    Optional ByVal fPublicCall As Boolean = False) As Boolean

        Dim dtUsers As New DataTable
        Dim drUser As DataRow

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            'start the transaction
            Using UserScope As TransactionScope = New TransactionScope(conn)
                Try

                    Using adpUsers As System.Data.Common.DbDataAdapter = GetDataAdapter("SELECT * FROM Users WHERE UserGUID = '" & SqlText(strUserGUID) & "'", _
                                                                                      conn, Nothing)
                        adpUsers.Fill(dtUsers)

                        If dtUsers.Rows.Count = 1 Then
                            drUser = dtUsers.Rows(0)
                        Else
                            drUser = dtUsers.NewRow
                            dtUsers.Rows.Add(drUser)
                            drUser.Item("UserGUID") = strUserGUID
                        End If

                        drUser.Item("UserLogon") = strLogon
                        drUser.Item("UserPassword") = strPassword
                        'Kan ikke være NULL felt og max. 50 tegn.
                        drUser.Item("UserFullname") = Left(strFullName, 50)
                        drUser.Item("UserDeleted") = Math.Abs(CInt(fDeleted))
                        drUser.Item("UserGuarantyStamp") = strUserStamp
                        drUser.Item("UserSecurityLevel") = dwSecurityLevel

                        adpUsers.Update(dtUsers)
                        UserScope.complete()

                        SaveUser = True
                        'Ledertypen. complete! on low level
                    End Using

                Catch ex As Exception
                    Throw New Exception("Kunne ikke oprette bruger", ex)
                End Try
            End Using
        End Using
    End Function

    '/* ReadProjectUsers
    '/* Denne funktion modtager brugerdata fra databasen.
    '/* Der skelnes mellem winusers og isapiusers: hvis vGUID vælges Win32 bruger, hvis iGUID vælges ISAPI bruger.
    '/* Output
    '/* Der returneres en recordset med brugere.
    '/* Processen
    '/* Der oprettes et Diskonnekteret recordset, som rumsterer lokalt overføres til klienten.
    '/* (bemærk vigtigheden af at forstå at man ikke skal gribe ind i efterfølgende aktioner på recordsettet, som der efter denne handling bliver arbejdet på)
    Public Function ReadProjectUsers(ByVal strApplication As String, _
    ByVal strDatabaseGUID As String, _
    ByVal strUserLogon As String, _
    ByVal strUserPassword As String, _
    ByVal strProjectGUID As String, _
    Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader


        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            Dim strSQL As String = "SELECT UserGUID, SecurityLevel FROM ProjectUsers WHERE ProjectGUID='" & SqlText(strProjectGUID) & "'"
            ReadProjectUsers = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)
        End Using

    End Function

    '/* ReadUsers
    '/* Denne funktion modtager brugerdata fra databasen.
    '/* Der skelnes mellem winusers og isapiusers: hvis vGUID vælges Win32 bruger, hvis iGUID vælges ISAPI bruger.
    '/* Output
    '/* Der returneres en recordset med brugere.
    '/* Processen
    '/* Der oprettes et Diskonnekteret recordset, som rumsterer lokalt overføres til klienten.
    '/* (bemærk vigtigheden af at forstå at man ikke skal gribe ind i efterfølgende aktioner på recordsettet, som der efter denne handling bliver arbejdet på)
    '/* Følgende operationer giver ikke mening fordi recordsettet er koblet fra og opståede operationer
    '/* ændrer ikke på den tilstand, som recordsettet rumsterer ved sin levetid lokalt:
    '/* *rsUsers.close, *rsUsers.open (afviger iøvrigt formodentlig fra den egentlige ADODB funktionalitet), rsUsers.requery
    '/* (er desuden ikke nogen god ide fordi den er meget resourceforbrugende og ikke giver anledning til at tro at man opdaterer recordsettet):
    Public Function ReadUsers(ByVal strApplication As String, _
    ByVal strDatabaseGUID As String, _
    ByVal strUserLogon As String, _
    ByVal strUserPassword As String, _
    Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            Dim strSQL As String = "SELECT * FROM Users ORDER BY UserLogon ASC"
            ReadUsers = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)

        End Using

    End Function

    '/* FindServerDatabases
    '/* Det er muligt at søge efter en særlig SQL serverdatabase.
    '/* Input
    '/* Serveren
    '/*
    '/* Output
    '/* Et recordset med følgende integertyper:
    '/* Et recordset med følgende felter: EntityGUID, EntityType, StatusType, RoleType, Description, InternetShared,
    '/* FileName, ServerName, DatabaseName, DatabaseType
    '/* Hvis databasen ikke eksisterer returnerer funktionen "Nothing".
    '/* Processen
    '/* Der oprettes et Diskonnekteret recordset, som rumsterer lokalt overføres til klienten.
    '/* (bemærk vigtigheden af at forstå at man ikke skal gribe ind i efterfølgende aktioner på recordsettet, som der efter denne handling bliver arbejdet på)
    Public Function FindServerDatabases(ByVal strApplication As String, ByVal strServerName As String, ByVal strDatabaseType As String, ByVal strUserLogon As String, ByVal strUserPassword As String, Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "") As System.Data.Common.DbDataReader

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, "", "", strServerName, "", False, strUID, strPWD, -1, strDatabaseType, False)

            Dim strSQL As String

            If strDatabaseType = "MYSQL" Then
                strSQL = "SHOW DATABASES"
            Else
                strSQL = "SELECT name FROM sysdatabases where name not in ('master','msdb','tempdb','model')"
            End If

            Dim tblDatabases As New DataTable
            With tblDatabases
                .Columns.Add(New DataColumn("Description", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("DatabaseType", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("InternetShared", System.Type.GetType("System.Boolean")))
                .Columns.Add(New DataColumn("EntityGUID", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("EntityType", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("ServerName", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("DatabaseName", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FileName", System.Type.GetType("System.String")))

                Dim databaseInfoReader As System.Data.Common.DbDataReader = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)
                While databaseInfoReader.Read()

                    Dim drDatabase As DataRow
                    drDatabase = .NewRow
                    drDatabase("Description") = databaseInfoReader(0)
                    drDatabase("DatabaseType") = strDatabaseType
                    drDatabase("InternetShared") = 0
                    drDatabase("EntityGUID") = ""
                    drDatabase("EntityType") = "ET_DATABASE"
                    drDatabase("ServerName") = strServerName
                    drDatabase("DatabaseName") = databaseInfoReader(0)
                    drDatabase("FileName") = ""
                    .Rows.Add(drDatabase)

                End While
            End With

            FindServerDatabases = New DataTableReader(tblDatabases)

        End Using

    End Function

    '/* FindFolderDatabases
    '/* En foldersøgning kan iværksættes med fjernbrugerrettigheder (for alle databaser i en folder).
    '/* Input
    '/* Foldernamet
    '/*
    '/* Output
    '/* Et recordset med følgende felter: EntityGUID, EntityType, StatusType, RoleType, Description, InternetShared,
    '/* FileName, ServerName, DatabaseName, DatabaseType, Bemærk hvis disse skal opfyldes skal de fyldes ud i
    '/* databasen ved opstart og hver gang der tilføjes nye databaser.
    '/* Recordsettets rows skal have defineret EntityGUID, EntityType, StatusType, RoleType, Description,
    '/* FileName samt databasetype (dvs. minimum)
    '/* SaveLocalDatabase forventer at disse felter er udfyldt (i de nyere versioner).
    '/* Hvis databasen ikke eksisterer returnerer funktionen "Nothing".
    '/* Processen
    '/* Der oprettes et Diskonnekteret recordset, som rumsterer lokalt overføres til klienten.
    '/* (bemærk vigtigheden af at forstå at man ikke skal gribe ind i efterfølgende aktioner på recordsettet, som der efter denne handling bliver arbejdet på)
    Public Function FindFolderDatabases(ByVal strApplication As String, ByVal strFolderName As String, _
    ByVal strUserLogon As String, _
    ByVal strUserPassword As String) As System.Data.Common.DbDataReader


        Dim tblDatabases As New DataTable
        With tblDatabases
            .Columns.Add(New DataColumn("EntityGUID", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("EntityType", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("StatusType", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("RoleType", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Description", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("InternetShared", System.Type.GetType("System.Boolean")))
            .Columns.Add(New DataColumn("FileName", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("ServerName", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("DatabaseName", System.Type.GetType("System.String")))
            .Columns.Add(New DataColumn("DatabaseType", System.Type.GetType("System.String")))
        End With

        strFolderName = Trim(strFolderName)

        If Right(strFolderName, 1) <> "\" Then
            strFolderName = strFolderName & "\"
        End If

        Dim strFileName As String = Dir(strFolderName & "*.mdb", FileAttribute.Normal)
        While Len(strFileName) > 0

            Dim drDatabase As DataRow
            drDatabase = tblDatabases.NewRow

            drDatabase("EntityGUID") = ""
            drDatabase("EntityType") = "ET_DATABASE"
            drDatabase("StatusType") = "ST_NEW"
            drDatabase("RoleType") = "ROLE_NONE"
            drDatabase("FileName") = strFolderName & strFileName
            drDatabase("Description") = MACRO_FILENAMEONLY(strFileName)
            drDatabase("InternetShared") = False
            drDatabase("DatabaseType") = "JET4"
            drDatabase("DatabaseName") = ""
            drDatabase("ServerName") = ""

            tblDatabases.Rows.Add(drDatabase)
            strFileName = Dir()


        End While

        FindFolderDatabases = New DataTableReader(tblDatabases)

    End Function

    Public Function IsInternetShared(ByVal strApplication As String, _
    ByVal strDatabaseGUID As String, _
    ByVal strPRojectGuid As String, _
    ByVal fPublicCall As Boolean) As Boolean

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            Dim strSQL As String = "SELECT PRJ.ProjectGUID FROM Projects PRJ " _
            & "WHERE PRJ.ProjectGUID = '" + SqlText(strPRojectGuid) + "' AND PRJ.InternetShared<>0 "

            Dim readSysOwner As DataTableReader = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)
            Return readSysOwner.HasRows

        End Using


    End Function

    '/* ReadProjects
    '/* ReadProjects returnerer de projektdata, som brugeren har rettigheder til at anvende. I WIN32 sammenhæng
    '/* handler det individuelle rettigheder, dermed behøvende forskellige recordsets og på WEB sammenhængen
    '/* tillades ingen adgang.
    '/* Input
    '/* vGUID med current databaseglobalt UNIQUE brugernavn, eller iGUID med internet bruger-id. LANGID med sprog.
    '/* Output
    '/* Et recordset med projektinformationer samt brugerens niveau.
    '/* Følgende informationer returneres: ProjectGUID,InternetShared, EntityGUID, EntityType, StatusType, CreatedBy, creator navn,
    '/* CreatedDate, ChangedBy(changers navn), ChangedDate, GuarantyStamp, LanguageCode, PropertyTagCode, UnitType, ValueNodeKey,
    '/* ValueLanguageCode, ValueEntityGUID, samt brugerens niveau (beskrevet under ProjectUsers)
    '/* Processen
    '/* Der oprettes et recordset, der komplementeres med informationer fra Users, ProjectUsers (rettighedsniveau skal anvendes). Recordset
    '/* filtreres i forhold til brugeren (det encryptede brugernavn betragtes som UNIQUE).
    '/* Hvis recordsettet, som der læses fra ikke tidligere har været tilgængeligt, skal rettigheder sorteres fra:
    '/* I WIN32 sammenhæng skal ingen nogen gang forsøge at overskrive systemet med nødvendige data. Hvis der dog ikke
    '/* findes et systemrettighedsbrugerniveau i recordsettet er der tale om en Internet sammenhæng, hvor rettigheders
    '/* overholdelse ikke kan overvåges. Systemet bliver dog i dette tilfælde alliggevel oprettet et par gange når den
    '/* Internet bruger forkert forsøger at oprette et projekt.
    '/* Der tilbydes et særligt alternativ: projektsletning.
    '/* Endeligt fjernes alle ugyldige rettigheder fra databasen (for alle projekter). Men selve recordsettet returneres uden denne
    '/* slettede projektrække (for at forhindre et regulært updateloop i klienten). Endeligt returneres det diskonnekterede
    '/* recordset som resultat.
    Public Function ReadProjects(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strUserPassword As String, Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader

        Dim strPublicFilter As String

        If fPublicCall Then
            strPublicFilter = " AND PRJ.InternetShared<>0 "
        End If

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            'Læser projektet af LANGID og USERID

            Dim strSQL As String =
            "SELECT PRJ.ProjectGUID, PRJ.InternetShared, E.EntityGUID, E.EntityType, E.StatusType, U1.UserFullname As CreatedByUser, E.CreatedDate, U2.UserFullname As ChangedByUser, " _
            & "E.ChangedDate, E.GuarantyStamp, LanguageCode, PropertyTagCode, UnitType, " _
            & "ValueText, " _
            & "ValueLong, " _
            & "ValueFloat, " _
            & "ValueDateTime, " _
            & "ValueNodeKey, " _
            & "ValueLanguageCode, " _
            & "ValueProjectGUID, ValueEntityGUID," _
            & GetBlobFieldFlags(CType(conn, System.Data.Common.DbConnection)) _
            & ", " _
            & " PU.SecurityLevel " _
            & "FROM Projects PRJ, Entities E, EntityProperties P, Users U1, Users U2, ProjectUsers PU, Users LogOnUsers " _
            & "WHERE PRJ.ProjectGUID = E.ProjectGUID " _
            & "AND PU.ProjectGUID = PRJ.ProjectGUID AND PU.UserGUID = LogOnUsers.UserGUID AND LogOnUsers.UserLogon='" + SqlText(strUserLogon) + "' AND LogOnUsers.UserPassword = '" + SqlText(strUserPassword) + "' " _
            & "AND U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy " _
            & "AND E.ProjectGUID = P.ProjectGUID AND E.EntityGUID = P.EntityGUID " _
            & strPublicFilter _
            & " AND E.EntityType='ET_PROJECT' ORDER BY E.CreatedDate, PRJ.ProjectGUID asc "

            Dim projectinfoReader As DataTableReader = ReturnDisconnectedSQL(conn, strSQL, 0, 10, -1)

            Return projectinfoReader

        End Using

    End Function

    '/* ReadAllProjects
    '/* ReadAllProjects returnerer alle projektdata. Ergo det mindste jeg beskylder mig selv for.
    '/* Input
    '/*
    '/* Output
    '/* Et recordset med projektinformationer samt brugerens niveau.
    '/* Følgende informationer returneres: ProjectGUID,InternetShared, EntityGUID, EntityType, StatusType, CreatedBy, creator navn,
    '/* CreatedDate, ChangedBy(changers navn), ChangedDate, GuarantyStamp, LanguageCode, PropertyTagCode, UnitType, ValueNodeKey,
    '/* ValueLanguageCode, ValueEntityGUID, samt brugerens niveau (beskrevet under ProjectUsers)
    '/* Processen
    '/* Der oprettes et recordset, der komplementeres med informationer fra Users, ProjectUsers (rettighedsniveau skal anvendes). Recordset
    '/* filtreres i forhold til brugeren (det encryptede brugernavn betragtes som UNIQUE).
    '/* Hvis recordsettet, som der læses fra ikke tidligere har været tilgængeligt, skal rettigheder sorteres fra:
    '/* I WIN32 sammenhæng skal ingen nogen gang forsøge at overskrive systemet med nødvendige data. Hvis der dog ikke
    '/* findes et systemrettighedsbrugerniveau i recordsettet er der tale om en Internet sammenhæng, hvor rettigheders
    '/* overholdelse ikke kan overvåges. Systemet bliver dog i dette tilfælde alliggevel oprettet et par gange når den
    '/* Internet bruger forkert forsøger at oprette et projekt.
    '/* Der tilbydes et særligt alternativ: projektsletning.
    '/* Endeligt fjernes alle ugyldige rettigheder fra databasen (for alle projekter). Men selve recordsettet returneres uden denne
    '/* slettede projektrække (for at forhindre et regulært updateloop i klienten). Endeligt returneres det diskonnekterede
    '/* recordset som resultat.
    Public Function ReadAllProjects(ByVal strApplication As String, ByVal strDatabaseGUID As String, Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader

        Dim strPublicFilter As String

        If fPublicCall Then
            strPublicFilter = " AND PRJ.InternetShared<>0 "
        End If

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            Dim strSql As String =
            "SELECT PRJ.ProjectGUID, PRJ.InternetShared, E.EntityGUID, E.EntityType, " _
            & "E.StatusType, U1.UserFullname As CreatedByUser, " _
            & "E.CreatedDate, U2.UserFullname As ChangedByUser, " _
            & "E.ChangedDate, E.GuarantyStamp, LanguageCode, PropertyTagCode, UnitType, " _
            & "ValueText, " _
            & "ValueLong, " _
            & "ValueFloat, " _
            & "ValueDateTime, " _
            & "ValueNodeKey, " _
            & "ValueLanguageCode, " _
            & "ValueProjectGUID, ValueEntityGUID," _
            & GetBlobFieldFlags(CType(conn, System.Data.Common.DbConnection)) _
            & ", " _
            & " PU.SecurityLevel " _
            & "FROM Projects PRJ, Entities E, EntityProperties P, Users U1, Users U2, ProjectUsers PU, Users LogOnUsers " _
            & "WHERE PRJ.ProjectGUID = E.ProjectGUID " _
            & "AND PU.ProjectGUID = PRJ.ProjectGUID AND PU.UserGUID = LogOnUsers.UserGUID AND LogOnUsers.UserSecurityLevel=2 " _
            & "AND U1.UserGUID = E.CreatedBy AND U2.UserGUID = E.ChangedBy " _
            & "AND E.ProjectGUID = P.ProjectGUID AND E.EntityGUID = P.EntityGUID " _
            & strPublicFilter _
            & " AND E.EntityType='ET_PROJECT' ORDER BY E.CreatedDate, PRJ.ProjectGUID asc "

            Dim projectinfoReader As DataTableReader = ReturnDisconnectedSQL(conn, strSql, 0, 10, -1)

            Return projectinfoReader

        End Using

    End Function


    '/* ReadStaticData
    '/* Der kan læses statiske data vedrørende databaser. Special: Hvis dwStaticStructType = sstInfoList er stringedStructType  = -1
    '/* en anden returneret klientroutine. I dataklientsammenhænge kaldes denne (ReadStaticData).
    '/* (Scripts skal frasorteres).
    '/* Der kan søges efter følgende strukturer. Feltstrukturen er beskrevet nærmere under de enkelte tabeller:
    '/* sstLanguages, sstEntityPropertyTypes, sstPropertyTypes, sstRegistry.
    '/* Input
    '/* applicationDataGUID, numbers with som angiver databasen, vGUID med unique brugernavn. iGUID med internet bruger-id. LANGID med sprog.
    '/* dwStaticStructType som angiver strukturen, der skal læses.
    '/* Output
    '/* Et recordset med de statiske strukturdata.
    '/* Processen
    '/* Der oprettes et diskonnekteret recordset, som rumsterer lokalt og efterfølgende overføres til klientmaskinen. Recordsettet medbringer tilstanden "READONLY".
    '/* Rettigheder i form af "sletbar" og "skjult". I denne sammenhæng anvendes feature filtrering

    Public Enum enmStaticStructType
        sstRegistry
        sstPropertyTypes
        sstEntityPropertyTypes
        sstLanguages
        sstInfoList
        ' The names Velvotro's Database uses.
        structRegistryNodes = sstRegistry
        structPropertyTypes = sstPropertyTypes
        structEntityTypes = sstEntityPropertyTypes
        structLanguages = sstLanguages
        structRegTreeInfo = sstInfoList
    End Enum

    Public Function ReadStaticData(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserName As String, ByVal strLogon As String, ByVal dwStaticStructType As enmStaticStructType, Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            Dim strSql As String

            'Specielle sprog som ikke har yderligere ressource.
            Select Case dwStaticStructType
                Case enmStaticStructType.sstLanguages
                    strSql = "SELECT LanguageCode, LanguageName, LanguageNameUK FROM Languages"
                    '/* Low level code. Finished!
                Case enmStaticStructType.sstEntityPropertyTypes
                    strSql = "SELECT EntityType, PropertyTagCode, EPSortOrder FROM EntityPropertyTypes ORDER BY EPSortOrder ASC"
                Case enmStaticStructType.sstPropertyTypes
                    strSql = "SELECT PropertyTagCode, DataType, RuleType, CategoryType, PropertyDeletable" & ", PropertyDeleted, PropertySortOrder, PropertyHidden FROM PropertyTypes ORDER BY PropertySortOrder ASC"
                Case enmStaticStructType.sstRegistry
                    strSql = "SELECT NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted" & ", NodeSortOrder, NodeNumber FROM Registry ORDER BY NodeSortOrder ASC "
                Case enmStaticStructType.sstInfoList
                    Try
                        strSql = "SELECT NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder FROM NodeInfoList ORDER BY InfoSortOrder "
                        ReadStaticData = ReturnDisconnectedSQL(CType(conn, System.Data.Common.DbConnection), strSql, 0, 10, -1)
                    Catch
                        strSql = "SELECT NodeKey, TypeKey, ValueKey, InfoExtraData FROM NodeInfoList "
                    End Try

            End Select

            Return ReturnDisconnectedSQL(CType(conn, System.Data.Common.DbConnection), strSql, 0, 10, -1)

        End Using

    End Function

    '/* ReadStaticDataLanguage
    '/* Der kan læses statiske data vedrørende databaser.(Scripts skal frasorteres).
    '/* Der kan søges efter følgende strukturer: sslPropertyTypes, sslRegistry.
    '/* Disse tables er en stikprøve af tilsvarende strukturer og enkeltposter fra disse og sproginduførelse.
    '/* Input
    '/* applicationDataGUID, numbers with som angiver databasen, vGUID med unique brugernavn. iGUID med internet bruger-id. LANGID med sprog.
    '/* dwStaticStructType som angiver strukturen, der skal læses.
    '/* strLanguageCode, som bestemmer sprog. Hvis sproget ikke indicaters, forstås alle sprog.
    '/* Output
    '/* Et recordset med de statiske strukturdata.
    '/* Processen
    '/* Der oprettes et diskonnekteret recordset, som rumsterer lokalt og efterfølgende overføres til klientmaskinen. Recordsettet medbringer tilstanden "READONLY".
    Public Enum enmStaticStructLanguageType
        sslPropertyTypes
        sslRegistry
        ' The names Velvotro's Language uses.
        Properties = sslPropertyTypes
        Nodes = sslRegistry
    End Enum

    Public Function ReadStaticDataLanguage(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserName As String, ByVal strLogon As String, ByVal dwStaticStructLanguageType As enmStaticStructLanguageType, Optional ByVal strLanguageCode As String = "", Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader


        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            strLanguageCode = Trim(strLanguageCode)
            Dim strSql As String

            Select Case dwStaticStructLanguageType
                Case enmStaticStructLanguageType.sslPropertyTypes
                    strSql = "SELECT LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask FROM PropertyTypeLanguage "
                Case enmStaticStructLanguageType.sslRegistry
                    strSql = "SELECT * FROM RegistryLanguage "
            End Select

            If Len(strLanguageCode) > 0 Then
                strSql = strSql & " WHERE LanguageCode = '" & SqlText(strLanguageCode) & "'"
            End If


            Return ReturnDisconnectedSQL(conn, strSql, 0, 10, -1)

        End Using

    End Function

    Public Function GetUserCredentials(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strPassword As String, Optional ByVal fPublicCall As Boolean = False) As DataTableReader

        Using conn As System.Data.Common.DbConnection = GetConnection(strApplication, strDatabaseGUID, "", "", "", False, "", "", -1, "", fPublicCall)

            LogCallback.DefaultInstance.Log(conn.ServerVersion, Components.MODULE_DATABASESERVICES)

            Dim fullName As String, guarantyStamp As String, projectSecurityLevel As Integer, securityLevel As Integer, userGuid As String
            ReadProjectUserInfo(conn, strUserLogon, strPassword, "", userGuid, guarantyStamp, projectSecurityLevel, securityLevel, fullName)

            Dim usersDataTable As New DataTable
            With usersDataTable
                .Columns.Add(New DataColumn("UserGUID", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("UserFullname", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("UserGuarantyStamp", System.Type.GetType("System.String")))
                .Columns.Add(New DataColumn("UserSecurityLevel", System.Type.GetType("System.Int32")))
            End With

            Dim userRow As DataRow = usersDataTable.NewRow
            usersDataTable.Rows.Add(userRow)
            usersDataTable.Rows(0)("UserGUID") = userGuid
            usersDataTable.Rows(0)("UserFullname") = fullName
            usersDataTable.Rows(0)("UserGuarantyStamp") = guarantyStamp
            usersDataTable.Rows(0)("UserSecurityLevel") = securityLevel

            Dim usersDataTableReader As New DataTableReader(usersDataTable)

            usersDataTableReader.Read()
            Return usersDataTableReader

        End Using

    End Function

    Public Function RunSQL(ByVal strApplication As String, ByVal strDatabaseGUID As String, ByVal strUserLogon As String, ByVal strPassword As String, ByVal strSql As String, ByVal fPublicCall As Boolean, ByVal refConn As System.Data.Common.DbConnection) As System.Data.Common.DbDataReader

        If Left(UCase(strSql), 6) = "SELECT" Then
            RunSQL = ReturnDisconnectedSQL(refConn, strSql, 0, 10, -1)
        Else
            ExecuteSQL(refConn, strSql, False)
        End If

    End Function

    Private Shared Function SqlText(ByVal value As Object) As String
        Return CStr(value & "").Replace("'", "''")
    End Function

End Class
