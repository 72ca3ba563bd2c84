' Stores and reads per-application settings in the Windows registry under Software\<application>,
' using HKEY_CURRENT_USER for per-user data and HKEY_LOCAL_MACHINE for machine-wide data. The
' option helpers normalise an optional sub-key path and then read, write or delete single values
' or whole keys, while domains, history, favorites, the default user and a location GUID each have
' their own fixed sub-key. Database records live under Databases\<GUID>. Reading them, listing
' them and registering them go through the DatabaseInfo interface held in DatabaseInfoInstance,
' and the DatabaseInfoImpl class does the registry work behind it. ReadDatabases and
' ReadDomainDatabases combine the GUID list with per-property lookups into an in-memory DataTable
' and return it as a DbDataReader, so DatabaseInfoInstance must be assigned before any of them is
' called.
Imports KernelRegistry.Enums
Imports RegObj.RegReg
Imports KernelRegistry.RegistryServices
Imports RegObj

Public Module modRegistryServices
    ''' <summary>
    ''' Shared by every database function of the module and Nothing until assigned, so
    ''' GetDatabaseInfo, RegisterDatabase, ReadDatabases and ReadDomainDatabases fail with a
    ''' NullReferenceException until an implementation such as DatabaseInfoImpl is set through
    ''' DatabaseInfoInstance.
    ''' </summary>
    Private mDatabaseInfo As DatabaseInfo
    ''' <summary>
    ''' Module members are shared, so one assignment here serves every later caller in the process.
    ''' </summary>
    Public Property DatabaseInfoInstance() As DatabaseInfo
        Get
            Return mDatabaseInfo
        End Get
        Set(ByVal Value As DatabaseInfo)
            mDatabaseInfo = Value
        End Set
    End Property

    '**********************************************

    '	Denne funktion virker nødvendig for at se på hvordan databaserne
    '	er navngivet i strApplikation

    Public Function GetDatabaseInfo(ByVal strApplication As String, _
                                        ByVal strDatabaseGUID As String, _
                                        ByVal strPropertyName As String, _
                           Optional ByVal fPublicCall As Boolean = False) As Object
        ' Only forwards to the assigned implementation. With DatabaseInfoImpl the result is the
        ' registry value read from HKLM when fPublicCall is True, otherwise from HKCU.
        GetDatabaseInfo = DatabaseInfoInstance.GetDatabaseInfo(strApplication, strDatabaseGUID, strPropertyName, fPublicCall)
    End Function

    '**********************************************
    '   Den kan ikke
    '   kombineres med p_fixdomain, da der ikke er nogen
    '   database at slå den op i
    '   Retur: Collection af NodeLib.Node
    '   0=ID
    '   1=Navn

    Function Domains(ByVal strApplication As String) As NodeLib.INodes
        Dim iCounter As Integer
        Dim vData As Object, vParentNode As NodeLib.Node
        Dim mNodes As New NodeLib.Nodes

        ' RegReadValueList yields a two-dimensional array: the first index picks key or value
        ' through NodeLib.Node.enmProperty, and the second runs over the stored entries. IsNothing
        ' is how a missing Domains key is detected.
        vData = KernelRegistry.RegistryServices.RegReadValueList(HKEY_CURRENT_USER, "Software\" & strApplication & "\Domains")
        If Not IsNothing(vData) Then
            ' Bounds come from the second dimension, so each stored domain entry gives exactly one
            ' node, whatever base the array uses.
            For iCounter = LBound(vData, 2) To UBound(vData, 2)
                vParentNode = New NodeLib.Node
                ' Each node is initialised with the entry's key and its value, read from the same
                ' column of the array.
                vParentNode.Init(vData(NodeLib.Node.enmProperty.prpKey, iCounter), vData(NodeLib.Node.enmProperty.prpValue, iCounter))
                mNodes.Add(vParentNode)
                vParentNode = Nothing
            Next iCounter
        End If
        ' A missing Domains key yields an empty collection rather than Nothing, so callers can
        ' iterate without a null check.
        Domains = mNodes
    End Function

    '**********************************************
    '   Retur = 2-dimensional array
    '   index 1:	0=ID
    '			1=Navn
    '   index 2:	n=iterative

    Function ReadHistory(ByVal strApplication As String)
        ' Returns the two-dimensional array from RegReadValueList unchanged; the return type is
        ' Object because none is declared.
        ReadHistory = KernelRegistry.RegistryServices.RegReadValueList(HKEY_CURRENT_USER, "Software\" & strApplication & "\History")
    End Function

    '   Return = vektor med all databaseinfo sorteret iterativt
    '   (1. domain - 2. databasename - 3. servernavn)
    '   index:  0=ID
    '           1=Domain
    '           2=Navn
    '           3=Servernavn
    '           4=Idx

    Function WriteHistory(ByVal strApplication As String, ByRef vData() As Object)
        ' vData is passed ByRef and handed on together with the literal "idx"; how the list is
        ' laid out in the History key is decided by RegCreateValueList.
        WriteHistory = KernelRegistry.RegistryServices.RegCreateValueList(HKEY_CURRENT_USER, "Software\" & strApplication & "\History", vData, "idx")
    End Function

    '**********************************************
    '   Gemmer den default brugerlogon for denne applikation.

    Sub SaveDefaultUserLogon(ByVal strApplication As String, ByVal NewVal As String)
        Dim strBase As String
        strBase = "Software\" & strApplication
        ' Writes a REG_SZ value named Default User directly under Software\<application> in HKCU,
        ' the place ReadDefaultUserLogon reads from, so each Windows user keeps their own default.
        KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strBase, "Default User", RegValueType.REG_SZ, NewVal)
    End Sub

    '**********************************************
    '   Læser den default brugerlogon for denne applikation.

    Function ReadDefaultUserLogon(ByVal strApplication) As String
        Dim strBase As String
        strBase = "Software\" & strApplication
        ' strApplication is untyped and is concatenated as given, without the Trim the option
        ' functions apply; the value read is converted to String on return.
        ReadDefaultUserLogon = KernelRegistry.RegistryServices.RegReadValue(HKEY_CURRENT_USER, strBase, "Default User")
    End Function

    '**********************************************

    Function SaveOption(ByVal strApplication As String, _
                        ByVal strProperty As String, _
                        ByVal vValue As Object, _
                        Optional ByRef fUserSetting As Boolean = True, _
                        Optional ByRef strExtraLeaf As String = "\Settings", _
                        Optional ByRef fIsNumeric As Boolean = False) As Boolean

        'Indstillinger er relative til infobåndets reg-key
        'og kan gemmes i flere grene

        strApplication = Trim(strApplication)
        ' strExtraLeaf is ByRef, so a caller that passes a variable sees the trimmed,
        ' backslash-prefixed value afterwards; fUserSetting and fIsNumeric are ByRef too but are
        ' only read.
        strExtraLeaf = Trim(strExtraLeaf)
        If Len(strExtraLeaf) > 0 Then
            ' Normalisation example: " Prefs " becomes "\Prefs", giving Software\App\Prefs; an
            ' empty leaf adds nothing, so the value lands directly under Software\App.
            If Left(strExtraLeaf, 1) <> "\" Then
                strExtraLeaf = "\" & strExtraLeaf
            End If
        End If

        Dim strBase As String
        ' DeleteOption, DeleteFolder and ReadOption build the path with the same rule, so a value
        ' saved here is found there only when the same application, leaf and hive flag are passed.
        strBase = "Software\" & strApplication & strExtraLeaf

        ' Numeric options are stored as REG_DWORD through CInt, which rounds halves to even (2.5
        ' becomes 2) and throws for text that is not a number or for a value outside the Int32
        ' range.
        If fIsNumeric Then
            If fUserSetting Then
                '-- User default setting
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strBase, strProperty, RegValueType.REG_DWORD, CInt(vValue))
            Else
                '-- All users default setting
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_LOCAL_MACHINE, strBase, strProperty, RegValueType.REG_DWORD, CInt(vValue))
            End If
        Else
            ' Text options append an empty string, so a Nothing value is written as an empty
            ' REG_SZ instead of reaching the writer as Nothing.
            If fUserSetting Then
                '-- User default setting
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strBase, strProperty, RegValueType.REG_SZ, vValue & "")
            Else
                '-- All users default setting
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_LOCAL_MACHINE, strBase, strProperty, RegValueType.REG_SZ, vValue & "")
            End If
        End If
        ' The result is True whenever the write call returns normally; no status from
        ' RegWriteValue is passed on.
        SaveOption = True
    End Function

    '**********************************************
    '   Denne metode sletter indstillinger lavet via setting

    Function DeleteOption(ByVal strApplication As String, _
                          ByVal strProperty As String, _
                 Optional ByVal fUserSetting As Boolean = True, _
                 Optional ByVal strExtraLeaf As String = "\Settings") As Boolean

        strApplication = Trim(strApplication)
        strExtraLeaf = Trim(strExtraLeaf)
        If Len(strExtraLeaf) > 0 Then
            ' Same leaf normalisation as SaveOption, so the path matches the one the value was
            ' saved under.
            If Left(strExtraLeaf, 1) <> "\" Then
                strExtraLeaf = "\" & strExtraLeaf
            End If
        End If

        Dim strBase As String
        strBase = "Software\" & strApplication & strExtraLeaf

        ' Removes one value only; the key and its other values stay. The result is whatever
        ' RegDeleteValue returns.
        If fUserSetting Then
            DeleteOption = KernelRegistry.RegistryServices.RegDeleteValue(HKEY_CURRENT_USER, strBase, strProperty)
        Else
            DeleteOption = KernelRegistry.RegistryServices.RegDeleteValue(HKEY_LOCAL_MACHINE, strBase, strProperty)
        End If

    End Function

    Function DeleteFolder(ByVal strApplication As String, _
                 Optional ByVal fUserSetting As Boolean = True, _
                 Optional ByVal strExtraLeaf As String = "\Settings") As Boolean

        Dim strBase As String

        strApplication = Trim(strApplication)
        strExtraLeaf = Trim(strExtraLeaf)
        If Len(strExtraLeaf) > 0 Then
            If Left(strExtraLeaf, 1) <> "\" Then
                strExtraLeaf = "\" & strExtraLeaf
            End If
        End If

        ' With an empty strExtraLeaf the target is Software\<application> itself rather than a
        ' sub-key of it.
        strBase = "Software\" & strApplication & strExtraLeaf

        ' Deletes the whole key at the normalised path in the chosen hive, not a single value; the
        ' result is RegDeleteKey's own result.
        If fUserSetting Then
            DeleteFolder = KernelRegistry.RegistryServices.RegDeleteKey(HKEY_CURRENT_USER, strBase)
        Else
            DeleteFolder = KernelRegistry.RegistryServices.RegDeleteKey(HKEY_LOCAL_MACHINE, strBase)
        End If

    End Function

    '**********************************************
    '   Returnerer den brugerdefinerede indstilling

    Function ReadOption(ByVal strApplication As String, _
                        ByVal strProperty As String, _
               Optional ByRef fUserSetting As Boolean = True, _
               Optional ByRef strExtraLeaf As String = "\Settings", _
                               Optional ByVal vDefault As Object = Nothing)

        Dim strBase As String, vReturn As Object

        strApplication = Trim(strApplication)
        strExtraLeaf = Trim(strExtraLeaf)
        If Len(strExtraLeaf) > 0 Then
            If Left(strExtraLeaf, 1) <> "\" Then
                strExtraLeaf = "\" & strExtraLeaf
            End If
        End If

        strBase = "Software\" & strApplication & strExtraLeaf

        ' fUserSetting picks HKCU for the user's value or HKLM for the all-users value; the other
        ' hive is never consulted as a fallback.
        If fUserSetting Then
            vReturn = KernelRegistry.RegistryServices.RegReadValue(HKEY_CURRENT_USER, strBase, strProperty)
        Else
            vReturn = KernelRegistry.RegistryServices.RegReadValue(HKEY_LOCAL_MACHINE, strBase, strProperty)
        End If

        ' The default replaces only a missing (Nothing) result, so a stored empty string is
        ' returned as it is, and omitting the default leaves Nothing. Example: ReadOption("App",
        ' "Size", , , 10) returns 10 when Size is absent.
        If Not IsNothing(vDefault) And IsNothing(vReturn) Then
            vReturn = vDefault
        End If

        ReadOption = vReturn

    End Function

    '**********************************************
    '   Denne funktion kaldes kun når der installeres
    '   Funktionen registrerer kun det systemet klarer selv

    Function RegisterDatabase(ByVal strApplication As String, _
                              ByVal strDatabaseGUID As String, _
                              ByVal strDescription As String, _
                              ByVal strFileName As String, _
                              ByVal strServerName As String, _
                              ByVal strDatabaseName As String, _
                              ByVal strUID As String, _
                              ByVal strPWD As String, _
                              ByVal fShared As Boolean, _
                              ByVal strDatabaseType As String) As Boolean

        ' Forwards to the assigned implementation. DatabaseInfoImpl writes the record only to
        ' HKCU, which ReadDatabases lists when fPublicCall is False.
        RegisterDatabase = DatabaseInfoInstance.RegisterDatabase(strApplication, strDatabaseGUID, strDescription, strFileName, strServerName, strDatabaseName, strUID, strPWD, fShared, strDatabaseType)
    End Function

    '**********************************************
    '   Sletter alt om denne database

    Function UnregisterDatabase(ByVal strApplication As String, _
                                ByVal strDatabaseGUID As String) As Boolean
        Dim strPath As String

        ' Only the HKCU record is removed; any machine-wide values written by SetDatabaseInfo with
        ' fPublicCall stay in HKLM.
        strPath = "Software\" & strApplication & "\Databases\" & strDatabaseGUID
        UnregisterDatabase = KernelRegistry.RegistryServices.RegDeleteKey(HKEY_CURRENT_USER, strPath)

    End Function

    '**********************************************
    '   Retur = NA
    '   Denne metode registrerer objektet
    '   som en favorit

    Sub AddToFavorites(ByVal strApplication As String, _
                           ByVal strAddress As String, _
                           ByVal strLocationDescription As String)

        Dim strPath As String

        '-- Clean up string
        strAddress = Trim(strAddress)

        ' An address that is empty after trimming is ignored and nothing is written.
        If Len(strAddress) > 0 Then

            strLocationDescription = Trim(strLocationDescription)
            ' A blank description falls back to the address, so a stored favorite always has a
            ' non-empty Description; for example, address "Reports" with description "  " stores
            ' Description = "Reports".
            If Len(strLocationDescription) = 0 Then
                strLocationDescription = strAddress
            End If

            ' The address becomes the subkey name under Favorites, so adding the same address
            ' again overwrites its description instead of creating a second entry.
            strPath = "Software\" & strApplication & "\Favorites\" & strAddress
            KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "Description", RegValueType.REG_SZ, strLocationDescription)
        End If

    End Sub

    '**********************************************
    '   Retur = true|false
    '   Denne metode indeholder en simpel
    '   removefrom method

    Public Function RemoveFromFavorites(ByVal strApplication As String, _
                                           ByVal strAddress As String) As Boolean
        Dim strPath As String

        ' The address is not trimmed here, unlike in AddToFavorites, so callers must pass the same
        ' trimmed text that was stored to reach the same key.
        strPath = "Software\" & strApplication & "\Favorites\" & strAddress
        RemoveFromFavorites = KernelRegistry.RegistryServices.RegDeleteKey(HKEY_CURRENT_USER, strPath)

    End Function

    '**********************************************

    Private Function p_GetDatabaseList(ByVal strApplication As String, _
                                       ByVal fPublicCall As Boolean) As Object
        ' Goes through DatabaseInfoInstance; with DatabaseInfoImpl the result is the list of GUID
        ' subkey names under Databases in HKLM or HKCU, according to fPublicCall.
        p_GetDatabaseList = DatabaseInfoInstance.p_GetDatabaseList(strApplication, fPublicCall)
    End Function


    '**********************************************
    '   Retur = datareader med offline databases til denne app
    '   fields: 0=entityguid
    '               1=description
    '               2=internet shared
    '               3=filename
    '               4=servername
    '               5=databasename
    '               6=databasetype

    Function ReadDatabases(ByVal strApplication As String, _
                  Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader
        '       Kalder registry komponenten
        Dim i As Integer
        ' The seven columns and their types follow the field list above, so the returned reader
        ' exposes them in that order.
        Dim mData As New DataTable
        Dim vData As Object
        Dim mRow As DataRow

    '-- Create the columns in the data table
        mData.Columns.Add(New DataColumn("EntityGUID", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("InternetShared", Type.GetType("System.Boolean")))
        mData.Columns.Add(New DataColumn("FileName", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("ServerName", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("DatabaseName", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("DatabaseType", Type.GetType("System.String")))

        vData = p_GetDatabaseList(strApplication, fPublicCall)
        ' Rows are built only when the Databases key lists anything; otherwise the reader is empty
        ' but still carries all seven columns.
        If Not IsNothing(vData) Then
            ' Machine-wide records supply only Description and DatabaseType. InternetShared is set
            ' to True and the connection columns to empty strings.
            If fPublicCall Then
            For i = LBound(vData, 1) To UBound(vData, 1)
                mRow = mData.NewRow

                mRow("EntityGUID") = vData(i)
                ' Description and DatabaseType are read from HKLM because True is passed as
                ' fPublicCall.
                mRow("Description") = GetDatabaseInfo(strApplication, vData(i), "Description", True)
                mRow("DatabaseType") = GetDatabaseInfo(strApplication, vData(i), "DatabaseType", True) & ""
                mRow("InternetShared") = True
                mRow("FileName") = ""
                mRow("ServerName") = ""
                mRow("DatabaseName") = ""

                mData.Rows.Add(mRow)
            Next i
            Else
            For i = LBound(vData, 1) To UBound(vData, 1)
                mRow = mData.NewRow

                ' The GUID is set first so it can be compared; the record with that one fixed GUID
                ' gets a row object that is never added, so it does not appear in the result.
                mRow("EntityGUID") = vData(i)

                'Specialkode for en bestemt database
                If mRow("EntityGUID") = "{11111111-2222-3333-4444-555555555555}" Then
                    'Ignorer denne
                Else
                    ' Reads go to HKCU because fPublicCall is left at its default of False.
                    mRow("Description") = GetDatabaseInfo(strApplication, vData(i), "Description")
                    mRow("DatabaseType") = GetDatabaseInfo(strApplication, vData(i), "DatabaseType") & ""
                    ' IIf evaluates every argument, so InternetShared is read from the registry
                    ' three times per row. A DBNull or Nothing value becomes False; any other
                    ' value is stored in the Boolean column as read.
                    mRow("InternetShared") = IIf( _
                        IsDBNull(GetDatabaseInfo(strApplication, vData(i), "InternetShared")) Or _
                                GetDatabaseInfo(strApplication, vData(i), "InternetShared") Is Nothing, _
                                False, GetDatabaseInfo(strApplication, vData(i), "InternetShared"))
                    '-- To make binding simpler, a missing value becomes "".
                    mRow("FileName") = GetDatabaseInfo(strApplication, vData(i), "FileName") & ""
                    mRow("ServerName") = GetDatabaseInfo(strApplication, vData(i), "ServerName") & ""
                    mRow("DatabaseName") = GetDatabaseInfo(strApplication, vData(i), "DatabaseName") & ""

                    mData.Rows.Add(mRow)
                End If

            Next i
            End If
        End If

        '-- Convert the data table to a data reader
        Return New DataTableReader(mData)

    End Function

    '**********************************************

    Private Function p_FixDomain(ByVal strDomain As String) As String
        '-- Fix the caption
        strDomain = UCase(Trim(strDomain))
        If Left(strDomain, 7) = "HTTP://" Then
            strDomain = Mid(strDomain, 8)
        End If

        Return strDomain
    End Function

    '**********************************************
    '   Retur = datareader med offline databases til denne applikation
    '           for domænet
    '   fields: 0=entityguid
    '               1=description
    '               2=internet shared
    '               3=filename
    '               4=servername
    '               5=databasename
    '               6=databasetype


    Function ReadDomainDatabases(ByVal strApplication As String, _
                                 ByVal strDomain As String, _
                        Optional ByVal fPublicCall As Boolean = False) As System.Data.Common.DbDataReader
        '   Kalder registry komponenten
        Dim i As Integer
        Dim mData As New DataTable
        Dim strTemp As String
        Dim vData As Object
        Dim mRow As DataRow

        strDomain = UCase(Trim(p_FixDomain(strDomain)))

        '-- Create the columns in the data table
        mData.Columns.Add(New DataColumn("EntityGUID", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("InternetShared", Type.GetType("System.Boolean")))
        mData.Columns.Add(New DataColumn("FileName", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("ServerName", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("DatabaseName", Type.GetType("System.String")))
        mData.Columns.Add(New DataColumn("DatabaseType", Type.GetType("System.String")))

        vData = p_GetDatabaseList(strApplication, fPublicCall)
        If Not IsNothing(vData) Then

            If fPublicCall Then
                For i = LBound(vData, 1) To UBound(vData, 1)
                    ' The Domain value comes from the HKLM record, and & "" turns a missing value
                    ' into an empty string before normalising.
                    strTemp = GetDatabaseInfo(strApplication, vData(i), "Domain", True) & ""
                    strTemp = UCase(Trim(p_FixDomain(strTemp)))

                    If Len(strTemp) = 0 Or strTemp = strDomain Then

                        mRow = mData.NewRow
                        mRow("EntityGUID") = vData(i)
                        mRow("Description") = GetDatabaseInfo(strApplication, vData(i), "Description", True)
                        mRow("DatabaseType") = GetDatabaseInfo(strApplication, vData(i), "DatabaseType", True) & ""
                        mRow("InternetShared") = True
                        mRow("FileName") = ""
                        mRow("ServerName") = ""
                        mRow("DatabaseName") = ""
                        mData.Rows.Add(mRow)
                    End If
                Next i
            Else
                For i = LBound(vData, 1) To UBound(vData, 1)
                    mRow = mData.NewRow
                    mRow("EntityGUID") = vData(i)
                    mRow("Description") = GetDatabaseInfo(strApplication, vData(i), "Description")
                    mRow("DatabaseType") = GetDatabaseInfo(strApplication, vData(i), "DatabaseType") & ""
                    ' Unlike ReadDatabases, InternetShared is assigned exactly as read, with no
                    ' mapping of DBNull or Nothing to False.
                    mRow("InternetShared") = GetDatabaseInfo(strApplication, vData(i), "InternetShared")
                    '-- To make binding simpler, a missing value becomes "".
                    mRow("FileName") = GetDatabaseInfo(strApplication, vData(i), "FileName") & ""
                    mRow("ServerName") = GetDatabaseInfo(strApplication, vData(i), "ServerName") & ""
                    mRow("DatabaseName") = GetDatabaseInfo(strApplication, vData(i), "DatabaseName") & ""

                    mData.Rows.Add(mRow)
                Next i
            End If
        End If

        '-- Convert the data table to a data reader
        Return New DataTableReader(mData)
    End Function

    '**********************************************

    Function GetLocationID(ByVal strApplication As String, _
                  Optional ByVal fPublicCall As Boolean = False) As String
        Dim vLocID As Object

        ' LocationGUID is kept in HKLM, so every user of the machine gets the same value.
        vLocID = KernelRegistry.RegistryServices.RegReadValue(HKEY_LOCAL_MACHINE, "Software\" & strApplication, "LocationGUID")
        ' A GUID is generated and written back only when none is stored, so later calls return the
        ' same one.
        If IsNothing(vLocID) Then
            vLocID = KernelRegistry.RegistryServices.CreateGUID
            KernelRegistry.RegistryServices.RegWriteValue(HKEY_LOCAL_MACHINE, "Software\" & strApplication, "LocationGUID", RegValueType.REG_SZ, vLocID)
        End If

        Return vLocID
    End Function

    '**********************************************
    'Dette er ikke data i den private variant, da der kun
    'kan læse de enkelte DB kald på public nivau

    Sub SetDatabaseInfo(ByVal strApplication As String, _
                           ByVal strDatabaseGUID As String, _
                           ByVal strPropertyName As String, _
                           ByVal vValue As Object, _
                  Optional ByVal fPublicCall As Boolean = False)
        '   Indsæt ny værdi

        Dim strPath As String

        ' This is the same Databases\<GUID> key that GetDatabaseInfo reads, with fPublicCall
        ' choosing HKLM or HKCU in the same way, so a value set here is read back with the same
        ' flag.
        strPath = "Software\" & strApplication & "\Databases\" & strDatabaseGUID

        ' Only the property named InternetShared is stored as REG_DWORD; every other name becomes
        ' a string.
        If strPropertyName = "InternetShared" Then
            '-- This is special because it is a boolean value
            '   Database does not handle false|true so we use 1|0
            If fPublicCall Then
                ' Math.Abs stores a numeric -1 as 1, matching the 1 or 0 that RegisterDatabase
                ' writes for a Boolean.
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_LOCAL_MACHINE, strPath, strPropertyName, RegValueType.REG_DWORD, Math.Abs(vValue))
            Else
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, strPropertyName, RegValueType.REG_DWORD, Math.Abs(vValue))
            End If
        Else
            '-- All other types are handled as char string
            If fPublicCall Then
                ' & "" writes Nothing as an empty REG_SZ instead of passing Nothing on.
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_LOCAL_MACHINE, strPath, strPropertyName, RegValueType.REG_SZ, vValue & "")
            Else
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, strPropertyName, RegValueType.REG_SZ, vValue & "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Registry-backed implementation of DatabaseInfo. Each record is a key
    ''' Software\&lt;application&gt;\Databases\&lt;GUID&gt; whose values hold the properties, and
    ''' fPublicCall selects HKLM instead of HKCU for reading and listing.
    ''' </summary>
    Public Class DatabaseInfoImpl
        Implements DatabaseInfo

        Public Function GetDatabaseInfo(ByVal strApplication As String, _
                                 ByVal strDatabaseGUID As String, _
                                 ByVal strPropertyName As String, _
                        Optional ByVal fPublicCall As Boolean = False) As Object Implements DatabaseInfo.GetDatabaseInfo

            Dim strPath As String
            Dim vReturn As Object

            ' The property name is used directly as the registry value name, so any name written
            ' by SetDatabaseInfo or RegisterDatabase can be read back by it.
            strPath = "Software\" & strApplication & "\Databases\" & strDatabaseGUID
            If fPublicCall Then
                vReturn = KernelRegistry.RegistryServices.RegReadValue(HKEY_LOCAL_MACHINE, strPath, strPropertyName)
            Else
                vReturn = KernelRegistry.RegistryServices.RegReadValue(HKEY_CURRENT_USER, strPath, strPropertyName)
            End If

            Return vReturn
        End Function

        ''' <summary>
        ''' Private in the class but still reachable through the DatabaseInfo interface, which is
        ''' how the module's p_GetDatabaseList calls it.
        ''' </summary>
        Private Function p_GetDatabaseList(ByVal strApplication As String, _
                                   ByVal fPublicCall As Boolean) As Object Implements DatabaseInfo.p_GetDatabaseList

            Dim strPath As String
            Dim vReturn As Object

            strPath = "Software\" & strApplication & "\Databases"
            If fPublicCall Then
                ' Reads subkey names, which are the database GUIDs, not the values inside them.
                vReturn = KernelRegistry.RegistryServices.RegReadKeys(HKEY_LOCAL_MACHINE, strPath)
            Else
                vReturn = KernelRegistry.RegistryServices.RegReadKeys(HKEY_CURRENT_USER, strPath)
            End If

            Return vReturn
        End Function

        Public Function RegisterDatabase(ByVal strApplication As String, _
                      ByVal strDatabaseGUID As String, _
                      ByVal strDescription As String, _
                      ByVal strFileName As String, _
                      ByVal strServerName As String, _
                      ByVal strDatabaseName As String, _
                      ByVal strUID As String, _
                      ByVal strPWD As String, _
                      ByVal fShared As Boolean, _
                      ByVal strDatabaseType As String) As Boolean Implements DatabaseInfo.RegisterDatabase


            Dim strPath As String


            '-- Clean up input
            strFileName = Trim(strFileName)
            strServerName = Trim(strServerName)
            strDatabaseName = Trim(strDatabaseName)
            strDatabaseGUID = Trim(strDatabaseGUID)
            strApplication = Trim(strApplication)

            strUID = Trim(strUID)
            strPWD = Trim(strPWD)

            strPath = "Software\" & strApplication & "\Databases\" & strDatabaseGUID
            KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "Description", RegValueType.REG_SZ, strDescription)

            ' File-based and server-based records exclude each other. An empty file name removes
            ' FileName and writes ServerName and DatabaseName, while a file name removes both
            ' server values, so re-registering switches a record between the two kinds without
            ' leftovers.
            If Len(strFileName) = 0 Then
                KernelRegistry.RegistryServices.RegDeleteValue(HKEY_CURRENT_USER, strPath, "FileName")
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "ServerName", RegValueType.REG_SZ, strServerName)
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "DatabaseName", RegValueType.REG_SZ, strDatabaseName)
            Else
                KernelRegistry.RegistryServices.RegDeleteValue(HKEY_CURRENT_USER, strPath, "ServerName")
                KernelRegistry.RegistryServices.RegDeleteValue(HKEY_CURRENT_USER, strPath, "DatabaseName")
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "FileName", RegValueType.REG_SZ, strFileName)
            End If

            '-- The value is deleted if strUID is empty
            If Len(strUID) > 0 Then
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "UID", RegValueType.REG_SZ, strUID)
            Else
                KernelRegistry.RegistryServices.RegDeleteValue(HKEY_CURRENT_USER, strPath, "UID")
            End If

            '-- The value is deleted if strPWD is empty
            If Len(strPWD) > 0 Then
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "PWD", RegValueType.REG_SZ, strPWD)
            Else
                KernelRegistry.RegistryServices.RegDeleteValue(HKEY_CURRENT_USER, strPath, "PWD")
            End If

            '-- The type is written on database registration
            If Len(strDatabaseType) > 0 Then
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "DatabaseType", RegValueType.REG_SZ, strDatabaseType)
                ' Example: fShared True gives CInt -1 and then Math.Abs 1, and False gives 0, so
                ' InternetShared is stored as 1 or 0.
                KernelRegistry.RegistryServices.RegWriteValue(HKEY_CURRENT_USER, strPath, "InternetShared", RegValueType.REG_DWORD, Math.Abs(CInt(fShared)))
                ' True is returned only on this path; the other path raises an error instead of
                ' returning False.
                RegisterDatabase = True
            Else
                ' Without a type the whole key is deleted, including the values just written and
                ' any earlier registration under the same GUID, and then error 5 is raised to the
                ' caller.
                KernelRegistry.RegistryServices.RegDeleteKey(HKEY_CURRENT_USER, strPath)
                Err.Raise(5, "Registry::RegisterDatabase", "Mangler information om database type. Afslutter registrering")
            End If
        End Function
    End Class


    ''' <summary>
    ''' Contract for database record access that the module's wrappers call through
    ''' DatabaseInfoInstance, so another store can be used by assigning a different implementation.
    ''' </summary>
    Public Interface DatabaseInfo
        Function GetDatabaseInfo(ByVal strApplication As String, _
                                     ByVal strDatabaseGUID As String, _
                                     ByVal strPropertyName As String, _
                            Optional ByVal fPublicCall As Boolean = False) As Object


        Function p_GetDatabaseList(ByVal strApplication As String, _
                                   ByVal fPublicCall As Boolean) As Object

        Function RegisterDatabase(ByVal strApplication As String, _
                      ByVal strDatabaseGUID As String, _
                      ByVal strDescription As String, _
                      ByVal strFileName As String, _
                      ByVal strServerName As String, _
                      ByVal strDatabaseName As String, _
                      ByVal strUID As String, _
                      ByVal strPWD As String, _
                      ByVal fShared As Boolean, _
                      ByVal strDatabaseType As String) As Boolean


    End Interface
End Module
