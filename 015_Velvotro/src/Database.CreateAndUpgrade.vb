Imports System
Imports System.IO
Imports System.Data.Common
Imports ADOX
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports NodeLib

Partial Public Class Database
    Inherits IEntityBase
    Implements INode
    Implements IEntity

    Friend Function x_Create(ByVal refLocation As Location, ByVal strAdminUserLogon As String, ByVal strAdminPassword As String, Optional ByVal strFilename As String = "", Optional ByVal strServerName As String = "", Optional ByVal strDatabaseName As String = "", Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "", Optional ByVal strDatabaseType As String = "") As Database
        Dim bIsJET As Boolean
        Dim objCatalog As Catalog
        Dim cnDatabase As DbConnection
        Dim cmdCreateDB As DbCommand
        Dim lngI As Integer
        Dim objSQLscript As Collection
        Dim strSQL As Object
        Dim cmdCreateDatabase As DbCommand
        Dim bDatabaseExisted As Boolean

        Try
            ' Trimmed copies of the file, server and database names are used from here on,
            ' including by the catch block when it deletes a file.
            strFilename = Trim(strFilename)
            strServerName = Trim(strServerName)
            strDatabaseName = Trim(strDatabaseName)
            m.DatabaseType = strDatabaseType

            MACRO_ASSERT(refLocation.IsRemote, enmErrorCodes.errDatabaseRegister, "Database::x_Create")
            MACRO_ASSERT(Len(m.DatabaseGUID) > 0, enmErrorCodes.errDatabaseRegister, "Database::x_Create")

            Call x_Initialize(refLocation, MACRO_CREATEGUID, False, "", strDatabaseType, strFilename, strServerName, strDatabaseName)

            MACRO_ASSERT(Len(Me.DatabaseType) = 0, enmErrorCodes.errDatabaseRegister, "Database::x_Create")

            ' Starts the progress run that x_ProcessEnd ends, with True on success and False in
            ' the catch block; the percent marks go 5, 10 to 40, 40 to 95, 95 and 98.
            Me.Desktop.x_ProcessStart(My.Resources.Resources.RES_CREATING_DATABASE, True)
            ' There are three branches. "JET4" builds a file with ADOX, "SQL7" issues CREATE
            ' DATABASE through SqlClient, and every other type takes the last branch, which uses
            ' SHOW DATABASES and CREATE DATABASE IF NOT EXISTS.
            If m.DatabaseType = "JET4" Then
                Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_CREATING_DATABASEFILE & " " & strFilename, Enums.enmMessageType.Default_Renamed)

                ' Opret databasen
                '---------------------
                Me.Desktop.x_ProcessPercent(5)
                objCatalog = New Catalog
                objCatalog.Create(MACRO_GETCONNECTIONSTRING(m.FileName, , , , , , m.DatabaseType))
                ' Closing the catalog's connection right after Create leaves the new file free for
                ' the connection opened further down.
                objCatalog.ActiveConnection.Close()
                objCatalog = Nothing
                ' The name is the file name up to its first dot, then passed through
                ' MACRO_REMOVEFOLDERS; for "Proj.v2.mdb", InStr returns 5 and Left keeps "Proj".
                If InStr(strFilename, ".") > 0 Then
                    m.Name = Left(strFilename, InStr(strFilename, ".") - 1)
                Else
                    m.Name = strFilename
                End If
                m.Name = MACRO_REMOVEFOLDERS(m.Name)
                ' bIsJET marks that this call made the store, so the catch block deletes it if a
                ' later step fails.
                bIsJET = True

                ' Læs scriptet.
                '---------------------
                objSQLscript = MACRO_LOADSCRIPT("", My.Resources.Resources.createjet4)

            ElseIf m.DatabaseType = "SQL7" Then
                Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_CREATING_DATABASE & " " & strDatabaseName & " " & My.Resources.Resources.RES_ON & " " & strServerName, Enums.enmMessageType.Default_Renamed)

                ' Først Opret databasen. 
                '----------------------------------------------------------
                Me.Desktop.x_ProcessPercent(5)
                ' This connection string carries the server and credentials but no database name,
                ' since the database does not exist yet.
                cnDatabase = New SqlClient.SqlConnection(MACRO_GETCONNECTIONSTRING(, m.ServerName, , , strUID, strPWD, strDatabaseType))
                cnDatabase.Open()

                cmdCreateDB = cnDatabase.CreateCommand
                ' The type is "SQL7" here, so QuoteDatabaseName puts the name in brackets.
                cmdCreateDB.CommandText = "CREATE DATABASE " & QuoteDatabaseName(strDatabaseName)
                cmdCreateDB.ExecuteNonQuery()
                m.Name = strDatabaseName
                cnDatabase.Close()
                ' bIsJET is set here too, although the type is not JET4, so a later failure drops
                ' the server database just created.
                bIsJET = True

                ' Læs scriptet.
                '---------------------
                objSQLscript = MACRO_LOADSCRIPT("", My.Resources.Resources.createSQL7)

            Else
                Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_CREATING_DATABASE & " " & strDatabaseName & " " & My.Resources.Resources.RES_ON & " " & strServerName, Enums.enmMessageType.Default_Renamed)

                Me.Desktop.x_ProcessPercent(5)
                cnDatabase = MACRO_GETCONNECTION(, m.ServerName, , , strUID, strPWD, strDatabaseType)
                cnDatabase.Open()

                cmdCreateDatabase = CType(cnDatabase.CreateCommand, DbCommand)
                cmdCreateDatabase.CommandText = "SHOW DATABASES"
                Using rdrDatabases As DbDataReader = cmdCreateDatabase.ExecuteReader()
                    While rdrDatabases.Read()
                        ' The comparison is ordinal and case-insensitive, so "Velvo" and "VELVO"
                        ' count as the same existing database.
                        If String.Equals(CStr(rdrDatabases(0)), strDatabaseName, StringComparison.OrdinalIgnoreCase) Then bDatabaseExisted = True
                    End While
                End Using
                ' IF NOT EXISTS lets the statement succeed when the listing above has already
                ' found the database.
                cmdCreateDatabase.CommandText = "CREATE DATABASE IF NOT EXISTS " & QuoteDatabaseName(strDatabaseName)
                cmdCreateDatabase.ExecuteNonQuery()
                m.Name = strDatabaseName
                cnDatabase.Close()
                ' Only a database that this call created is marked for dropping. One that already
                ' existed is left in place if a later step fails.
                bIsJET = Not bDatabaseExisted

                ' Læs scriptet.

                objSQLscript = MACRO_LOADSCRIPT("", My.Resources.Resources.createSQL7)

            End If


            ' Åben forbindelsen til databasen
            '----------------------------------------------------------
            cnDatabase = MACRO_GETCONNECTION(m.FileName, m.ServerName, m.DatabaseName, , strUID, strPWD, strDatabaseType)
            ' Unlike the connections above, this one names the file or database, so both scripts
            ' run inside the new store.
            cnDatabase.Open()

            Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_CREATING_DBSTRUCTURE, Enums.enmMessageType.Default_Renamed)
            Me.Desktop.x_ProcessPercent(10)

            lngI = 0
            ' Each item of the loaded Collection is one statement. strSQL is Object because For
            ' Each over a Collection yields Object.
            For Each strSQL In objSQLscript
                lngI = lngI + 1
                ' Maps statement lngI of Count onto 10 to 40 percent. With 20 statements, the 10th
                ' gives 10 + 10/20*100*0.3 = 25.
                Me.Desktop.x_ProcessPercent(CType(10 + (lngI / objSQLscript.Count * 100 * 0.3), Short))
                ' For "MYSQL", the script's type names image and ntext become longblob and
                ' longtext before the statement runs. Replace with default settings is
                ' case-sensitive and changes every occurrence in the statement.
                If Me.DatabaseType = "MYSQL" Then
                    strSQL = Replace(strSQL, "image", "longblob")
                    strSQL = Replace(strSQL, "ntext", "longtext")
                End If
                Call MACRO_EXECUTESQL(cnDatabase, strSQL)
            Next strSQL

            ' Udfyld databasen med grundskelettet.
            '----------------------------------------------------------
            objSQLscript = MACRO_LOADSCRIPT("", My.Resources.Resources.formatdb)

            Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_FORMATTING_DATABASE, Enums.enmMessageType.Default_Renamed)
            Me.Desktop.x_ProcessPercent(40)

            lngI = 0
            For Each strSQL In objSQLscript
                lngI = lngI + 1
                ' Uses the same mapping onto 40 to 95 percent. With 8 statements, the 4th gives 40
                ' + 27.5 = 67.5, and CType to Short rounds half to even, giving 68.
                Me.Desktop.x_ProcessPercent(CType(40 + (lngI / objSQLscript.Count * 100 * 0.55), Short))
                Call MACRO_EXECUTESQL(cnDatabase, CStr(strSQL))
            Next strSQL

            ' Officielle informationer 
            '----------------------------------------------------------
            Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_CREATING_DBINFO, Enums.enmMessageType.Default_Renamed)
            Me.Desktop.x_ProcessPercent(95)

            ' The logon and password go into the SQL text with single quotes doubled, so O'Hara
            ' becomes 'O''Hara'. The administrator row gets security level 2 and the guest row
            ' level 0.
            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO Users (UserGUID, UserLogon, UserPassword, UserFullname, UserDeleted, UserGuarantyStamp, UserSecurityLevel) VALUES ('{4513D1CE-3D9B-448F-A5BF-1FDD1075E1E0}', '" & Replace(strAdminUserLogon, "'", "''") & "','" & Replace(strAdminPassword, "'", "''") & "','Database administrator',0,'',2) ")
            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO Users (UserGUID, UserLogon, UserPassword, UserFullname, UserDeleted, UserGuarantyStamp, UserSecurityLevel) VALUES ('{4513D1CE-3D9B-448F-A5BF-1FDD1075E1E1}', 'Guest','','Gæst',0,'',0) ")

            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO Projects (ProjectGUID, InternetShared, ApplicationName) VALUES ('DATABASE',0, 'Velvotro')")
            ' Creates the root ET_DATABASE entity under project DATABASE. Its created and changed
            ' dates are today as YYYY-MM-DD text, and both user columns hold the administrator
            ' GUID inserted above.
            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO Entities (ProjectGUID, EntityGUID, EntityType, StatusType, CreatedBy, CreatedDate, ChangedBy, ChangedDate) VALUES ('DATABASE','DATABASE','ET_DATABASE','STATUS_OK','{4513D1CE-3D9B-448F-A5BF-1FDD1075E1E0}','" & VB6.Format(Today, "YYYY-MM-DD") & "','{4513D1CE-3D9B-448F-A5BF-1FDD1075E1E0}','" & VB6.Format(Today, "YYYY-MM-DD") & "')")
            ' The language code comes from the resource string "str115". The stored name is the
            ' one set in the branch above, with quotes doubled.
            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO EntityProperties (ProjectGUID, EntityType, EntityGUID, LanguageCode, PropertyTagCode, ValueText) VALUES ('DATABASE','ET_DATABASE','DATABASE','" & My.Resources.Resources.ResourceManager.GetString("str" & CStr(115)) & "','PROP_NAME','" & Replace(m.Name, "'", "''") & "')")

            ' The major, minor and revision parts of mApplicationVersion are stored as ValueLong
            ' properties of the root entity, one row each.
            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO EntityProperties (ProjectGUID, EntityType, EntityGUID, LanguageCode, PropertyTagCode, ValueLong) VALUES ('DATABASE','ET_DATABASE','DATABASE','" & My.Resources.Resources.ResourceManager.GetString("str" & CStr(115)) & "','PROP_VER_MAJOR'," & CStr(mApplicationVersion.Major) & ")")
            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO EntityProperties (ProjectGUID, EntityType, EntityGUID, LanguageCode, PropertyTagCode, ValueLong) VALUES ('DATABASE','ET_DATABASE','DATABASE','" & My.Resources.Resources.ResourceManager.GetString("str" & CStr(115)) & "','PROP_VER_MINOR'," & CStr(mApplicationVersion.Minor) & ")")
            Call MACRO_EXECUTESQL(cnDatabase, "INSERT INTO EntityProperties (ProjectGUID, EntityType, EntityGUID, LanguageCode, PropertyTagCode, ValueLong) VALUES ('DATABASE','ET_DATABASE','DATABASE','" & My.Resources.Resources.ResourceManager.GetString("str" & CStr(115)) & "','PROP_VER_REVISION'," & CStr(mApplicationVersion.Revision) & ")")

            Me.Desktop.x_ProcessMessage("Konverterer databaseformat til RTF", Enums.enmMessageType.Default_Renamed)
            Me.Desktop.x_ProcessPercent(95)

            cnDatabase.Close()

            '----------------------------------------------------------

            Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_REGISTER_DATABASE, Enums.enmMessageType.Default_Renamed)
            Me.Desktop.x_ProcessPercent(98)
            ' Registration comes only after the database is filled and its connection closed.
            ' Connect then logs in with the administrator logon and password just written to
            ' Users.
            Call Register(strUID, strPWD)
            Me.Desktop.x_ProcessEnd(True)

            Call Connect(strAdminUserLogon, strAdminPassword)

            Return Me
        Catch objException As System.Exception
            ' Cleanup runs in its own Try, whose empty Catch drops any cleanup error, so the
            ' exception thrown below always wraps the original failure.
            Try
                If Not cnDatabase Is Nothing Then
                    cnDatabase.Close()
                End If
                cnDatabase = Nothing

                ' Cleanup happens only when this call created the store. A JET4 file is deleted
                ' with Kill; a server database is dropped through a fresh connection that names
                ' only the server, with the name quoted by QuoteDatabaseName.
                If bIsJET Then
                    If Me.DatabaseType = "JET4" Then
                        Kill(strFilename)
                    Else
                        cnDatabase = MACRO_GETCONNECTION(, m.ServerName, , , strUID, strPWD, strDatabaseType)
                        With cnDatabase
                            .Open()
                            Call MACRO_EXECUTESQL(cnDatabase, "DROP DATABASE " & QuoteDatabaseName(m.DatabaseName))
                            .Close()
                        End With
                    End If
                End If
            Catch
            End Try
            Me.Desktop.x_ProcessEnd(False)
            Throw New System.Exception("Kunne ikke oprette database ", objException)
        Finally
            ' Closes whichever connection cnDatabase holds last, including the one reopened for
            ' the drop; it is Nothing when the catch block ended without one.
            If Not cnDatabase Is Nothing Then
                cnDatabase.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Quotes a database name for SQL. "SQL7" uses brackets with ] doubled, so a]b becomes [a]]b].
    ''' Any other type uses backticks with ` doubled, so my`db becomes `my``db`.
    ''' </summary>
    Private Function QuoteDatabaseName(ByVal strName As String) As String
        If Me.DatabaseType = "SQL7" Then
            Return "[" & Replace(strName, "]", "]]") & "]"
        End If
        Return "`" & Replace(strName, "`", "``") & "`"
    End Function

    ''' <summary>
    ''' Runs every upgrade step whose threshold is above mCurrentVersion, in ascending order, each
    ''' at most once. A database at 10300030 skips every step up to 10300028 and runs 10300034 and
    ''' all later ones. A database at or above the last threshold runs none.
    ''' </summary>
    Private Sub UpgradeDatabase(ByVal mCurrentVersion As Integer)
        Dim bUpgraded As Boolean

        Call WriteLog("Upgradedatabase - current version is " & mCurrentVersion.ToString)
        ' A new step belongs at the end with a larger threshold, so that steps keep running oldest
        ' first.
        If mCurrentVersion < 10100440 Then
            Call UpgradeTo10100440()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100451 Then
            Call UpgradeTo10100451()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100506 Then
            Call UpgradeTo10100506()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100700 Then
            Call UpgradeTo10100700()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100723 Then
            Call UpgradeTo10100723()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100828 Then
            UpgradeTo10100828()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100840 Then
            UpgradeTo10100840()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100850 Then
            UpgradeTo10100850()
            bUpgraded = True
        End If
        If mCurrentVersion < 10100860 Then
            UpgradeTo10100860()
            bUpgraded = True
        End If

        If mCurrentVersion < 10300017 Then
            Call UpgradeTo10300017()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300027 Then
            Call UpgradeTo10300027()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300028 Then
            Call UpgradeTo10300028()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300034 Then
            Call UpgradeTo10300034()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300035 Then
            Call UpgradeTo10300035()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300036 Then
            Call UpgradeTo10300036()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300037 Then
            Call UpgradeTo10300037()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300038 Then
            Call UpgradeTo10300038()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300041 Then
            Call UpgradeTo10300041()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300042 Then
            Call UpgradeTo10300042()
            bUpgraded = True
        End If
        If mCurrentVersion < 10300062 Then
            Call UpgradeTo10300062()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301000 Then
            Call UpgradeTo10301000()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301001 Then
            Call UpgradeTo10301001()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301006 Then
            Call UpgradeTo10301006()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301010 Then
            Call UpgradeTo10301010()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301011 Then
            Call UpgradeTo10301011()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301012 Then
            Call UpgradeTo10301012()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301013 Then
            Call UpgradeTo10301013()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301016 Then
            Call UpgradeTo10301016()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301019 Then
            Call UpgradeTo10301019()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301020 Then
            Call UpgradeTo10301020()
            bUpgraded = True
        End If
        If mCurrentVersion < 10301024 Then
            Call UpgradeTo10301024()
            bUpgraded = True
        End If

        If mCurrentVersion < 10302000 Then
            Call UpgradeTo10302000()
            bUpgraded = True
        End If
        If mCurrentVersion < 10302001 Then
            Call UpgradeTo10302001()
            bUpgraded = True
        End If
        If mCurrentVersion < 10302003 Then
            Call UpgradeTo10302003()
            bUpgraded = True
        End If
        If mCurrentVersion < 10302004 Then
            Call UpgradeTo10302004()
            bUpgraded = True
        End If
        If mCurrentVersion < 10302005 Then
            Call UpgradeTo10302005()
            bUpgraded = True
        End If
        If mCurrentVersion < 10302010 Then
            Call UpgradeTo10302010()
            bUpgraded = True
        End If
        If mCurrentVersion < 10302011 Then
            Call UpgradeTo10302011()
            bUpgraded = True
        End If

        If mCurrentVersion < 10304003 Then
            Call UpgradeTo10304003()
            bUpgraded = True
        End If
        If mCurrentVersion < 10304004 Then
            Call UpgradeTo10304004()
            bUpgraded = True
        End If


        If mCurrentVersion < 10305000 Then
            Call UpgradeTo10305000()
            bUpgraded = True
        End If
        If mCurrentVersion < 10305005 Then
            Call UpgradeTo10305005()
            bUpgraded = True
        End If
        If mCurrentVersion < 10305006 Then
            Call UpgradeTo10305006()
            bUpgraded = True
        End If

        If mCurrentVersion < 10306001 Then
            Call UpgradeTo10306001()
            bUpgraded = True
        End If
        If mCurrentVersion < 10306006 Then
            Call UpgradeTo10306006()
            bUpgraded = True
        End If
        If mCurrentVersion < 10306007 Then
            Call UpgradeTo10306007()
            bUpgraded = True
        End If
        If mCurrentVersion < 10306012 Then
            Call UpgradeTo10306012()
            bUpgraded = True
        End If
        If mCurrentVersion < 10306017 Then
            Call UpgradeTo10306017()
            bUpgraded = True
        End If
        If mCurrentVersion < 10306030 Then
            Call UpgradeTo10306030()
            bUpgraded = True
        End If


        ' Registers are cleared and the finish message is shown only when at least one step ran.
        If bUpgraded Then
            Call p_ClearRegisters()
            Me.Desktop.x_ProcessMessage(My.Resources.Resources.RES_UPGRADE_FINISHED, Enums.enmMessageType.VistaLog)
        End If

    End Sub

    ''' <summary>
    ''' Renames the tags PROP_EXTRA1, 2 and 3 to PROP_EXTRAA, B and C. The new property types are
    ''' added first, then every reference in EntityProperties, EntityPropertyTypes and
    ''' PropertyTypeLanguage is moved, and only then are the old types deleted. In this order,
    ''' references never name a missing type.
    ''' </summary>
    Private Sub UpgradeTo10100828()

        With Me.Entity_Location
            .Desktop.x_ProcessMessage("Opgraderer til db v.828", Enums.enmMessageType.RemoteServerCall)
            ' Errors are ignored only for the ALTER, so a failure such as the column already being
            ' there does not stop the rest. On Error GoTo 0 restores normal error handling for the
            ' statements that follow.
            On Error Resume Next
            .RunSQL(Me, "alter table RegistryLanguage add NodeDescription varchar(250) null")
            On Error GoTo 0
            ' The three new types are hidden (PropertyHidden 1), cannot be deleted
            ' (PropertyDeletable 0) and get sort orders 110, 111 and 112 in the PCAT_SYSTEMGENERAL
            ' category.
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_EXTRAA','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,110, 1)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_EXTRAB','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,111, 1)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_EXTRAC','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,112, 1)")

            .RunSQL(Me, "update EntityProperties set PropertyTagCode = 'PROP_EXTRAA' where PropertyTagCode = 'PROP_EXTRA1'")
            .RunSQL(Me, "update EntityProperties set PropertyTagCode = 'PROP_EXTRAB' where PropertyTagCode = 'PROP_EXTRA2'")
            .RunSQL(Me, "update EntityProperties set PropertyTagCode = 'PROP_EXTRAC' where PropertyTagCode = 'PROP_EXTRA3'")
            .RunSQL(Me, "update EntityPropertyTypes set PropertyTagCode = 'PROP_EXTRAA' where PropertyTagCode = 'PROP_EXTRA1'")
            .RunSQL(Me, "update EntityPropertyTypes  set PropertyTagCode = 'PROP_EXTRAB' where PropertyTagCode = 'PROP_EXTRA2'")
            .RunSQL(Me, "update EntityPropertyTypes  set PropertyTagCode = 'PROP_EXTRAC' where PropertyTagCode = 'PROP_EXTRA3'")
            .RunSQL(Me, "update PropertyTypeLanguage  set PropertyTagCode = 'PROP_EXTRAA' where PropertyTagCode = 'PROP_EXTRA1'")
            .RunSQL(Me, "update PropertyTypeLanguage  set PropertyTagCode = 'PROP_EXTRAB' where PropertyTagCode = 'PROP_EXTRA2'")
            .RunSQL(Me, "update PropertyTypeLanguage  set PropertyTagCode = 'PROP_EXTRAC' where PropertyTagCode = 'PROP_EXTRA3'")

            .RunSQL(Me, "delete from PropertyTypes where PropertyTagCode = 'PROP_EXTRA1'")
            .RunSQL(Me, "delete from PropertyTypes where PropertyTagCode = 'PROP_EXTRA2'")
            .RunSQL(Me, "delete from PropertyTypes where PropertyTagCode = 'PROP_EXTRA3'")
        End With
    End Sub

End Class
