' Keeps the application's user settings in one private structure, filled from registry options
' through RegistryServices when an instance is constructed, and written back when Save is called.
' The three layout percentages, child-window maximizing and the database index warning work
' differently: they are read on their first get and saved straight away by their setters, not
' through Save. Getters give fallbacks for empty values, such as folders under the application
' path, a local SQL server name or portal addresses taken from resources. Other members pass work
' to registry helpers for domains, history and installed component versions, list template files,
' and turn a first-start value recorded by the constructor into a date and a day count.
Option Strict Off
Option Explicit On
Imports NodeLib
Imports KernelData
Imports Scripting
Imports Utility
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Exposes the class to COM clients under this ProgId.
''' </summary>
<ProgId("Settings_NET.Settings")> _
Public Class Settings
    ''' <summary>
    ''' Backing store for the properties. MaximizeChildWindows and ShowDatabaseIndexWarning are
    ''' Object rather than Boolean so that Nothing can mean "not read from the registry yet", which
    ''' a Boolean cannot express. The percent fields use 0 for the same purpose.
    ''' </summary>
    Private Structure udtSettings
        Public InternetConnectTimeout As Integer
        Public InternetTimeout As Integer
        Public CheckMOTD As Boolean
        Public CheckVirus As Boolean
        Public DefaultWeb As String
        Public DefaultWeb2 As String
        Public IncludeAutoCad As Boolean
        Public TemplatePath As String
        Public XSDPath As String
        Public DispPath As String
        Public DocPath As String
        Public DatabasePath As String
        Public SQLServer As String
        Public DomainServer As String
        Public MaximizeChildWindows As Object
        Public BasisPercent As Integer
        Public FolderPercent As Integer
        Public AutoNumerate As Boolean
        Public ChaptersPercent As Integer
        Public ProgramVersion As EProgramVersion
        Public FirstDate As String
        Public MessageAgentInterval As Integer
        Public SplitView As Boolean
        Public PreviewDriver As String
        Public PreviewTemplate As String
        Public RevisionNoFormat As String
        Public RevisionSubNoFormat As String
        Public TortalinMode As Boolean
        Public PreferIPLogin As Boolean
        Public UseVelvotroFontFormat As Boolean
        Public VelvotroFont As String
        Public VelvotroFontSize As Integer
        Public PrefetchBuildingParts As Boolean
        Public ShowDatabaseIndexWarning As Object
    End Structure

    ''' <summary>
    ''' Implicit numbering gives pvDemoVersion 1, pvSchoolVersion 2, pvFullVersion 3 and
    ''' pvNeedsActivation 4. The later members are aliases that share those values, so edDemo and
    ''' PROGRAM_VERSION_DEMO both equal 1.
    ''' </summary>
    Public Enum EProgramVersion
        pvUnknown = 0
        pvDemoVersion
        pvSchoolVersion
        pvFullVersion
        pvNeedsActivation
        ' The client's names.
        edDemo = pvDemoVersion
        PROGRAM_VERSION_DEMO = pvDemoVersion
        edSkole = pvSchoolVersion
        edImage = pvFullVersion
    End Enum
    ''' <summary>
    ''' Shared by all properties; the constructor fills it from the registry and Save writes most of
    ''' it back.
    ''' </summary>
    Private m As udtSettings

    ''' <summary>
    ''' Win32 ANSI call that copies the system folder into a string buffer the caller has already
    ''' allocated and returns the number of characters written.
    ''' </summary>
    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Queried afresh on every read and not cached in m, so domains changed through DomainAdd or
    ''' DomainDelete show up on the next access.
    ''' </summary>
    Public ReadOnly Property Domains() As INodes
        Get
            Dim reg As RegistryServices = New RegistryServices
            Domains = reg.Domains("Velvotro")
        End Get
    End Property
    Public Property MaximizeChildWindows() As Boolean
        Get
            ' The registry is read only while the field is still Nothing. After the first get or
            ' any set, the cached value is returned.
            If IsNothing(m.MaximizeChildWindows) Then
                Dim reg As RegistryServices = New RegistryServices
                m.MaximizeChildWindows = reg.ReadOption("Velvotro", "MaximizeWindows", True, "\settings", False)
            End If
            Return m.MaximizeChildWindows
        End Get
        Set(ByVal Value As Boolean)
            Dim reg As RegistryServices = New RegistryServices
            m.MaximizeChildWindows = Value
            ' CInt(True) is -1 in Visual Basic, so Math.Abs stores 1 for True and 0 for False.
            reg.SaveOption("Velvotro", "MaximizeWindows", Math.Abs(CInt(Value)), True, "\settings", True)
        End Set
    End Property

    Public Property ShowDatabaseIndexWarning() As Boolean
        Get
            ' Same first-read pattern as MaximizeChildWindows, relying on the Object field staying
            ' Nothing until it is loaded.
            If IsNothing(m.ShowDatabaseIndexWarning) Then
                Dim reg As New RegistryServices
                m.ShowDatabaseIndexWarning = reg.ReadOption("Velvotro", "ShowDatabaseIndexWarning", True, "\settings", False)
            End If
            Return m.ShowDatabaseIndexWarning
        End Get
        Set(ByVal Value As Boolean)
            Dim reg As New RegistryServices
            m.ShowDatabaseIndexWarning = Value
            ' Persisted at once with the same 1/0 conversion; Save does not write this value.
            reg.SaveOption("Velvotro", "ShowDatabaseIndexWarning", Math.Abs(CInt(Value)), True, "\settings", True)
        End Set
    End Property

    Public Property BasisPercent() As Integer
        Get
            ' Zero marks the value as not loaded. Both the getter and the setter clamp to 10..90,
            ' so once loaded the value is never 0 again and the registry is read at most once per
            ' instance. A stored 95 comes back as 90 and a stored 3 as 10.
            If m.BasisPercent = 0 Then
                Dim reg As RegistryServices = New RegistryServices
                m.BasisPercent = CInt(reg.ReadOption("Velvotro", "BasisPercent", True, "\settings", 50))
                If m.BasisPercent < 10 Then
                    m.BasisPercent = 10
                ElseIf m.BasisPercent > 90 Then
                    m.BasisPercent = 90
                End If
            End If
            Return m.BasisPercent
        End Get
        Set(ByVal Value As Integer)
            Dim reg As RegistryServices = New RegistryServices
            ' Out-of-range input is clamped rather than rejected: setting 0 stores 10 and setting
            ' 120 stores 90. The clamped value is what reaches the registry, immediately.
            If Value < 10 Then
                Value = 10
            ElseIf Value > 90 Then
                Value = 90
            End If
            m.BasisPercent = Value
            reg.SaveOption("Velvotro", "BasisPercent", Value, True, "\settings", True)
        End Set
    End Property

    ''' <summary>
    ''' The driver name decides which template extension PreviewTemplate accepts. The value is
    ''' exposed as Object but kept in a String field.
    ''' </summary>
    Public Property PreviewDriver() As Object
        Get
            Return m.PreviewDriver
        End Get
        Set(ByVal Value As Object)
            m.PreviewDriver = Value
        End Set
    End Property

    Public Property PreviewTemplate() As Object
        Get
            ' Only the two known drivers map to a template extension. Any other driver leaves
            ' strExt empty, and the getter returns an empty string.
            Dim strExt As String = ""
            If m.PreviewDriver = "LDPDF" Then
                strExt = "pdft"
            ElseIf m.PreviewDriver = "LDDOCX" Then
                strExt = "docxt"
            End If

            If strExt.Length > 0 Then
                ' The template folder is scanned on every read, so the stored name comes back only
                ' while a matching file still exists there. A deleted or renamed template reads
                ' back as "", even though m.PreviewTemplate, and so Save, keep the old name.
                For Each nd As Node In GetTemplates(strExt).DistinctNodesCollection
                    If nd.Name = m.PreviewTemplate Then
                        Return m.PreviewTemplate
                    End If
                Next
            End If
            Return ""
        End Get
        Set(ByVal Value As Object)
            ' Stored without checking; the check happens in the getter.
            m.PreviewTemplate = Value
        End Set
    End Property

    Public Property FolderPercent() As Integer
        Get
            ' Same load-once-and-clamp rule as BasisPercent, with the setter also saving at once.
            If m.FolderPercent = 0 Then
                Dim reg As RegistryServices = New RegistryServices
                m.FolderPercent = CInt(reg.ReadOption("Velvotro", "FolderPercent", True, "\settings", 50))

                If m.FolderPercent < 10 Then
                    m.FolderPercent = 10
                ElseIf m.FolderPercent > 90 Then
                    m.FolderPercent = 90
                End If
            End If
            Return m.FolderPercent
        End Get
        Set(ByVal Value As Integer)
            Dim reg As RegistryServices = New RegistryServices
            If Value < 10 Then
                Value = 10
            ElseIf Value > 90 Then
                Value = 90
            End If
            m.FolderPercent = Value
            reg.SaveOption("Velvotro", "FolderPercent", Value, True, "\settings", True)
        End Set
    End Property

    Public Property ChaptersPercent() As Integer
        Get
            ' Same load-once-and-clamp rule as BasisPercent, with the setter also saving at once.
            If m.ChaptersPercent = 0 Then
                Dim reg As RegistryServices = New RegistryServices
                m.ChaptersPercent = CInt(reg.ReadOption("Velvotro", "ChaptersPercent", True, "\settings", 50))

                If m.ChaptersPercent < 10 Then
                    m.ChaptersPercent = 10
                ElseIf m.ChaptersPercent > 90 Then
                    m.ChaptersPercent = 90
                End If
            End If

            Return m.ChaptersPercent
        End Get
        Set(ByVal Value As Integer)
            Dim reg As RegistryServices = New RegistryServices
            If Value < 10 Then
                Value = 10
            ElseIf Value > 90 Then
                Value = 90
            End If
            m.ChaptersPercent = Value
            reg.SaveOption("Velvotro", "ChaptersPercent", Value, True, "\settings", True)
        End Set
    End Property

    Public Property DomainServer() As String
        Get
            Return m.DomainServer
        End Get
        Set(ByVal Value As String)
            m.DomainServer = Value
        End Set
    End Property
    ''' <summary>
    ''' Delegates to the KernelRegistry variant of RegistryServices, which is a different type from
    ''' the RegistryServices used for options.
    ''' </summary>
    Public ReadOnly Property JETversion() As Boolean
        Get
            Dim reg As KernelRegistry.RegistryServices = New KernelRegistry.RegistryServices
            JETversion = reg.JETstatus
        End Get
    End Property

    Public Property ApplicationPath() As String
        Get
            ' Fills the module-level APP_PATH from the running executable's folder the first time
            ' it is empty, so later readers of APP_PATH see that value.
            If Len(modVelvotro.APP_PATH) = 0 Then
                modVelvotro.APP_PATH = My.Application.Info.DirectoryPath
            End If
            ApplicationPath = MACRO_FIXPATH(modVelvotro.APP_PATH)
        End Get
        Set(ByVal Value As String)
            modVelvotro.APP_PATH = Value
            ' A registry failure is ignored after APP_PATH has already been updated, so the
            ' in-memory path changes even if saving fails.
            On Error Resume Next
            Dim reg As RegistryServices = New RegistryServices
            ' Saves the getter's result, the path after MACRO_FIXPATH, rather than the raw Value.
            reg.SaveOption("Velvotro", "AppPath", ApplicationPath, False, "\settings", False)
        End Set
    End Property

    Public ReadOnly Property ApplicationName() As String
        Get
            Return "Velvotro"
        End Get
    End Property


    Public ReadOnly Property TempPath() As String
        Get
            Return MACRO_FIXPATH(System.IO.Path.GetTempPath)
        End Get
    End Property

    Public Property DefaultUserLogon() As String
        Get
            Dim reg As RegistryServices = New RegistryServices
            ' The stored name is trimmed first, so a value made only of spaces also falls back to
            ' Admin.
            Dim strDefault As String = reg.ReadDefaultUserLogon(ApplicationName)
            strDefault = Trim(strDefault)
            If Len(strDefault) = 0 Then strDefault = "Admin"
            Return strDefault
        End Get
        Set(ByVal Value As String)
            Dim reg As RegistryServices = New RegistryServices
            reg.SaveDefaultUserLogon(ApplicationName, Value)
        End Set
    End Property
    Public ReadOnly Property ShowNagScreen() As Boolean '/// Vis vars reklame frste hver 10. gang
        Get
            ' Rnd returns a value in [0, 1), so this is True on roughly one read in ten, and two
            ' reads in a row may disagree.
            Return Rnd() > 0.9
        End Get
    End Property

    Public ReadOnly Property ProgramVersion() As EProgramVersion
        Get
            ' Always reports the full version, because the field is overwritten on every read.
            ' Each read also writes a log entry.
            m.ProgramVersion = EProgramVersion.pvFullVersion
            WriteLog("Velvotro.ProgramVersion (Slut)", False)
            Return m.ProgramVersion
        End Get
    End Property

    Public ReadOnly Property SystemDirectory() As String
        Get
            Dim nSize As Integer
            Dim strBuffer As String

            ' A 1024-character buffer filled with spaces receives the path. The returned count
            ' cuts off the unused padding, and a return of 0 gives an empty string.
            strBuffer = Space(1024)
            nSize = GetSystemDirectory(strBuffer, 1024)
            strBuffer = Left(strBuffer, nSize)
            Return MACRO_FIXPATH(strBuffer)
        End Get
    End Property

    Public ReadOnly Property FirstStartDate() As Date '/// Fremfinder Version-dato
        Get
            Dim strD As String
            Dim i As Integer

            ' Reverses CryptDate by shifting the i-th character down by 20 + i: position 1 loses
            ' 21, position 2 loses 22, and so on. The six digits that result are split into year,
            ' month and day. An empty m.FirstDate makes CInt fail on an empty string.
            For i = 1 To Len(m.FirstDate)
                strD = strD & Chr(Asc(Mid(m.FirstDate, i, 1)) - 20 - i)
            Next
            Return DateSerial(CInt(Left(strD, 2)), CInt(Mid(strD, 3, 2)), CInt(Right(strD, 2)))
        End Get
    End Property

    Public ReadOnly Property DaysPassed() As Integer
        Get
            ' ToOADate counts days as a Double, so the difference includes the time of day. CInt
            ' rounds to the nearest whole number, and halves go to the even number: 10.6 becomes
            ' 11, while 2.5 becomes 2.
            Return CInt(Now.ToOADate - FirstStartDate.ToOADate)
        End Get
    End Property

    ''' <summary>
    ''' Only the cached value changes. Save never writes it; the constructor writes 5000 only when
    ''' no interval was stored.
    ''' </summary>
    Public Property MessageAgentInterval() As Integer
        Get
            Return m.MessageAgentInterval
        End Get
        Set(ByVal Value As Integer)
            m.MessageAgentInterval = Value
        End Set
    End Property

    Public Property IncludeAutoCad() As Boolean
        Get
            Return m.IncludeAutoCad
        End Get
        Set(ByVal Value As Boolean)
            m.IncludeAutoCad = Value
        End Set
    End Property

    Public Property CheckMOTD() As Boolean
        Get
            Return m.CheckMOTD
        End Get
        Set(ByVal Value As Boolean)
            m.CheckMOTD = Value
        End Set
    End Property
    Public Property InternetConnectTimeout() As Integer
        Get
            ' Zero, left by a missing or reset value, is replaced by 10000 on read and kept in m.
            If m.InternetConnectTimeout = 0 Then m.InternetConnectTimeout = 10000
            Return m.InternetConnectTimeout
        End Get
        Set(ByVal Value As Integer)
            m.InternetConnectTimeout = Value
        End Set
    End Property
    Public Property InternetTimeout() As Integer
        Get
            ' Zero is replaced by 180000 on read and kept in m, the same rule as
            ' InternetConnectTimeout.
            If m.InternetTimeout = 0 Then m.InternetTimeout = 180000
            Return m.InternetTimeout
        End Get
        Set(ByVal Value As Integer)
            m.InternetTimeout = Value
        End Set
    End Property
    Public Property DefaultWeb() As String
        Get
            If Len(m.DefaultWeb) <= 7 Then m.DefaultWeb = My.Resources.ResourceManager.GetString("str" & CStr(125))
            Return IIf(m.DefaultWeb.EndsWith("/"), m.DefaultWeb, m.DefaultWeb & "/")
        End Get
        Set(ByVal Value As String)
            ' Keeps the old value so that a real change can be detected after normalising.
            Dim strSkabsk As String = m.DefaultWeb

            If Not Value.Contains("://") Then Value = "http://" & Value
            ' Stored as the registry default is, without the trailing "/" that the getter adds and
            ' Uri gives a bare host.
            m.DefaultWeb = New Uri(Value).ToString.TrimEnd("/"c)
            ' The restart notice appears only when the normalised value differs. Re-entering the
            ' same address with or without a trailing slash shows nothing.
            If strSkabsk <> m.DefaultWeb Then MessageBox.Show(My.Resources.RES_APPLICATION_MUST_BE_RESTARTED)
        End Set
    End Property
    Public Property DefaultWeb2() As String
        Get
            ' Uses the same seven-character threshold, with resource str181. Unlike DefaultWeb, no
            ' trailing slash is added.
            If Len(m.DefaultWeb2) <= 7 Then m.DefaultWeb2 = My.Resources.ResourceManager.GetString("str" & CStr(181))
            Return m.DefaultWeb2
        End Get
        Set(ByVal Value As String)
            m.DefaultWeb2 = Value
            ' Only the scheme is added here; there is no Uri normalising and no restart notice.
            If Not m.DefaultWeb2.Contains("://") Then m.DefaultWeb2 = "http://" & m.DefaultWeb2
        End Set
    End Property
    Public Property CheckVirus() As Boolean
        Get
            Return m.CheckVirus
        End Get
        Set(ByVal Value As Boolean)
            m.CheckVirus = Value
        End Set
    End Property

    Public Property TortalinMode() As Boolean
        Get
            Return m.TortalinMode
        End Get
        Set(ByVal Value As Boolean)
            m.TortalinMode = Value
        End Set
    End Property

    Public Property PreferIPLogin() As Boolean
        Get
            Return m.PreferIPLogin
        End Get
        Set(ByVal Value As Boolean)
            m.PreferIPLogin = Value
        End Set
    End Property
    Public Property UseVelvotroFontFormat() As Boolean
        Get
            Return m.UseVelvotroFontFormat
        End Get
        Set(ByVal Value As Boolean)
            m.UseVelvotroFontFormat = Value
        End Set
    End Property
    Public Property VelvotroFont() As String
        Get
            Return m.VelvotroFont
        End Get
        Set(ByVal value As String)
            m.VelvotroFont = value
        End Set
    End Property

    Public Property VelvotroFontSize() As Integer
        Get
            Return m.VelvotroFontSize
        End Get
        Set(ByVal value As Integer)
            m.VelvotroFontSize = value
        End Set
    End Property
    Public Property PrefetchBuildingParts() As Boolean
        Get
            Return m.PrefetchBuildingParts
        End Get
        Set(ByVal Value As Boolean)
            m.PrefetchBuildingParts = Value
        End Set
    End Property
    Public Property DatabasePath() As String
        Get
            If Len(m.DatabasePath) = 0 Then
                ' An empty path falls back to APP_PATH as it currently stands, without the lazy
                ' fill that ApplicationPath performs.
                DatabasePath = MACRO_FIXPATH(APP_PATH)
            Else
                DatabasePath = m.DatabasePath
            End If
        End Get
        Set(ByVal Value As String)
            ' Trimmed, so a value made only of spaces becomes empty and selects the fallback.
            m.DatabasePath = Trim(Value)
        End Set
    End Property
    Public Property SQLServer() As String
        Get
            If Len(m.SQLServer) = 0 Then
                ' (local) is returned but not stored, so Save still writes an empty SQLServer.
                SQLServer = "(local)"
            Else
                SQLServer = m.SQLServer
            End If
        End Get
        Set(ByVal Value As String)
            m.SQLServer = Value
        End Set
    End Property
    Public Property TemplatePath() As String
        Get
            If Len(m.TemplatePath) = 0 Then '/// Ellers findes en arbejdssti
                ' The fallback is worked out from ApplicationPath on each read and not stored in
                ' m. Save therefore keeps writing an empty TemplatePath2, and the default keeps
                ' following the application folder.
                TemplatePath = ApplicationPath & "Templates\"
            Else
                TemplatePath = m.TemplatePath
            End If
        End Get
        Set(ByVal Value As String)
            m.TemplatePath = Trim(Value)
        End Set
    End Property
    Public Property XSDPath() As String
        Get
            ' An empty path falls back to the schema in the XSD subfolder of the application folder.
            If Len(m.XSDPath) = 0 Then '/// Ellers findes en arbejdssti
                XSDPath = ApplicationPath & "XSD\bipsdocument.xsd"
            Else
                XSDPath = m.XSDPath
            End If
        End Get
        Set(ByVal Value As String)
            m.XSDPath = Trim(Value)
        End Set
    End Property
    Public Property DocPath() As String
        Get
            If Len(m.DocPath) = 0 Then '/// Ellers findes en arbejdssti
                ' Same unstored fallback as TemplatePath.
                DocPath = ApplicationPath & "Documents\"
            Else
                DocPath = m.DocPath
            End If
        End Get
        Set(ByVal Value As String)
            m.DocPath = Trim(Value)
        End Set
    End Property
    Public Property SplitView() As Boolean
        Get
            Return m.SplitView
        End Get
        Set(ByVal Value As Boolean)
            m.SplitView = Value

            ' The event fires on every assignment, even when the value does not change.
            RaiseEvent SplitViewChanged(m.SplitView)
        End Set
    End Property
    Public Event SplitViewChanged(ByVal state As Boolean)

    Public Property RevisionNoFormat() As String
        Get
            Return m.RevisionNoFormat
        End Get
        Set(ByVal Value As String)
            m.RevisionNoFormat = Value
        End Set
    End Property

    Public Property RevisionSubNoFormat() As String
        Get
            Return m.RevisionSubNoFormat
        End Get
        Set(ByVal Value As String)
            m.RevisionSubNoFormat = Value
        End Set
    End Property
    Public Function DomainAdd(ByVal strDomain As String) As String
        Dim reg As RegistryServices = New RegistryServices
        ' The domain name is used as both the option name and its data under \Domains;
        ' DomainDelete removes it by that same name.
        reg.SaveOption("Velvotro", strDomain, strDomain, True, "\Domains", False)
    End Function
    Public Function DomainDelete(ByVal strDomain As String)
        Dim reg As RegistryServices = New RegistryServices
        reg.DeleteOption("Velvotro", strDomain, True, "\Domains")
    End Function
    Public Function GetIEversion(ByRef nMajor As Short, ByRef nMinor As Short, ByRef nVersion As Short) As String
        Dim reg As KernelRegistry.RegistryServices = New KernelRegistry.RegistryServices
        ' The ByRef arguments go straight to the KernelRegistry call, so whatever it writes into
        ' them reaches the caller.
        GetIEversion = reg.GetIEversion(nMajor, nMinor, nVersion)
    End Function
    Public Function MsWordVersion() As String
        Dim reg As KernelRegistry.RegistryServices = New KernelRegistry.RegistryServices
        MsWordVersion = reg.MSWordVersion
    End Function
    Public Function GetTemplates(ByVal strExt As String) As Nodes
        Dim nds As New Nodes
        Dim disp As String
        Dim fo As FileSystemObject
        Dim n As Node

        strExt = Trim(strExt)
        ' Turns the filter into a wildcard pattern, so pdft becomes *.pdft. A value that already
        ' contains *. is left as it is.
        If InStr(strExt, "*.") = 0 Then strExt = "*." & strExt
        Dim strPath As String = TemplatePath
        strPath = MACRO_FIXPATH(strPath)
        fo = New FileSystemObjectClass
        ' A missing template folder gives an empty collection rather than an error.
        If Len(strExt) > 0 AndAlso fo.FolderExists(strPath) Then
            ' Dir keeps its enumeration state between calls, and the Dir() calls without arguments
            ' below continue it, so no other Dir call may run inside this loop.
            disp = Dir(strPath & strExt, FileAttribute.Normal)
            ' From here on strExt holds only the extension: *.pdft becomes pdft.
            strExt = Mid(strExt, InStr(strExt, ".") + 1)
            Do While disp <> ""
                ' Keeps only names that really end in the extension, compared in upper case, so
                ' A.PDFT passes for pdft. Any name the wildcard matched in another way, such as
                ' through a short file name, is dropped.
                If UCase(Right(disp, Len(strExt))) = UCase(strExt) Then
                    n = New Node
                    ' The node gets the full path and the bare file name; PreviewTemplate compares
                    ' node names against its stored value.
                    n.Init(strPath & disp, disp, 0, Nothing, Nothing)
                    nds.Add(n)
                End If
                disp = Dir()
            Loop
        End If
        fo = Nothing
        GetTemplates = nds
    End Function
    Public Function IPAddress(Optional ByVal dwCardNo As Integer = 0) As String
        Return Internet.getPublicIP
    End Function

    Private Function TrimNull(ByRef item As String) As Object
        Dim pos As Short

        pos = InStr(item, vbNullChar)

        If pos Then
            TrimNull = Left(item, pos - 1)
        Else
            TrimNull = item
        End If
    End Function

    ''' <summary>
    ''' Formats the date as yymmdd and shifts each character up by 20 plus its 1-based position. A 1
    ''' in the first position (code 49) becomes code 70, and the sixth character is raised by 26.
    ''' FirstStartDate applies the reverse shift.
    ''' </summary>
    Private Function CryptDate(ByVal dtValue As Date) As String
        Dim strDate As String
        Dim strTemp As String
        Dim i As Integer

        strDate = Support.Format(dtValue, "yymmdd", FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
        For i = 1 To Len(strDate)
            strTemp = strTemp & Chr(Asc(Mid(strDate, i, 1)) + 20 + i)
        Next
        CryptDate = strTemp
    End Function

    ''' <summary>
    ''' Called only from New. It loads most fields from the registry, with each ReadOption call
    ''' given its own value as the last argument.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ' TortalinMode always starts False. It is neither read here nor written by Save, so it
        ' lasts only for this instance.
        m.TortalinMode = False
        Dim reg As RegistryServices = New RegistryServices

        With m
            .CheckMOTD = reg.ReadOption("Velvotro", "CheckMOTD", True, "\settings", False)
            .InternetConnectTimeout = reg.ReadOption("Velvotro", "RemoteTimeoutConnect", True, "\settings", 10000)
            .InternetTimeout = reg.ReadOption("Velvotro", "RemoteTimeout", True, "\settings", 180000)
            .DefaultWeb = reg.ReadOption("Velvotro", "DefaultPortal", True, "\settings", "http://www.buildinfo.example")
            .DefaultWeb2 = reg.ReadOption("Velvotro", "DefaultPortal2", True, "\settings", "http://www.buildinfo.example")
            .CheckVirus = reg.ReadOption("Velvotro", "CheckVirus", True, "\settings", True)
            .TemplatePath = reg.ReadOption("Velvotro", "TemplatePath2", True, "\settings", "")
            .XSDPath = reg.ReadOption("Velvotro", "XSDPath", True, "\settings", "")
            ' The subkey is spelled \Settings here and \settings elsewhere. Windows registry key
            ' names are case-insensitive, so both spellings address the same key.
            .DocPath = reg.ReadOption("Velvotro", "DocPath", True, "\Settings", "")
            .SplitView = reg.ReadOption("Velvotro", "SplitView", True, "\Settings", False)
            .PreferIPLogin = reg.ReadOption("Velvotro", "PreferIPLogin", True, "\Settings", True)
            .RevisionNoFormat = reg.ReadOption("Velvotro", "RevisionNoFormat", True, "\Settings", "Tal")
            .RevisionSubNoFormat = reg.ReadOption("Velvotro", "RevisionSubNoFormat", True, "\Settings", "Tal")
            .AutoNumerate = reg.ReadOption("Velvotro", "AutoNumerate", True, "\settings", True)
            .SQLServer = reg.ReadOption("Velvotro", "SQLServer", True, "\Settings", "")
            .DatabasePath = reg.ReadOption("Velvotro", "DatabasePath", True, "\Settings", "")
            .IncludeAutoCad = reg.ReadOption("Velvotro", "IncludeAutoCad", True, "\settings", True)
            .PrefetchBuildingParts = reg.ReadOption("Velvotro", "PrefetchBuildingParts", True, "\settings", False)
        End With


        ' Order matters. The DBVersion option is removed first. Then the encoded first-start value
        ' is read from \Office, with today's encoded date passed as the last argument, and written
        ' straight back, so the value found there on later starts is the one FirstStartDate
        ' decodes.
        reg.DeleteOption("Velvotro", "DBVersion", True, "\settings")
        m.FirstDate = reg.ReadOption("Microsoft", "DBVer", True, "\Office", CryptDate(Now))
        reg.SaveOption("Microsoft", "DBVer", m.FirstDate, True, "\Office", False)

        m.DomainServer = reg.ReadOption("Velvotro", "DomainServer", True, "\settings", "")

        ' Writes DBVersion again from that same value, after the earlier delete.
        reg.SaveOption("Velvotro", "DBVersion", m.FirstDate, True, "\settings", False)
        With m
            .MessageAgentInterval = reg.ReadOption("Velvotro", "MessageAgentInterval", True, "\settings", Nothing)
            ' A missing interval is 5000, also written to the registry.
            If .MessageAgentInterval = 0 Then .MessageAgentInterval = 5000 : reg.SaveOption("Velvotro", "MessageAgentInterval", 5000, True, "\settings", False)
            ' The preview driver defaults to LDPDF, one of the two drivers PreviewTemplate
            ' recognises.
            .PreviewDriver = reg.ReadOption("Velvotro", "HurtigVisningDriver", True, "\Settings", "LDPDF")
            .PreviewTemplate = reg.ReadOption("Velvotro", "HurtigVisningTemplate", True, "\Settings", "")
            .UseVelvotroFontFormat = reg.ReadOption("Velvotro", "UseVelvotroFontFormat", True, "\settings", False)
            .VelvotroFont = reg.ReadOption("Velvotro", "VelvotroFont", True, "\settings", "Verdana")
            .VelvotroFontSize = reg.ReadOption("Velvotro", "VelvotroFontSize", True, "\settings", 10)
        End With
        reg = Nothing
    End Sub

    ''' <summary>
    ''' Loads settings straight away, so constructing an instance always reads the registry. Each
    ''' instance keeps its own cached copy that other instances do not see.
    ''' </summary>
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Writes most cached fields back in one pass, using the raw fields rather than getter results.
    ''' An empty TemplatePath stays empty, and PreviewTemplate is stored even when its getter hides
    ''' it. The percentages, MaximizeChildWindows and ShowDatabaseIndexWarning are saved by their
    ''' own setters instead.
    ''' </summary>
    Public Sub Save()
        Dim reg As RegistryServices = New RegistryServices

        reg.SaveOption("Velvotro", "CheckMOTD", m.CheckMOTD, True, "\Settings", True)
        reg.SaveOption("Velvotro", "RemoteTimeoutConnect", m.InternetConnectTimeout, True, "\Settings", True)
        reg.SaveOption("Velvotro", "RemoteTimeout", m.InternetTimeout, True, "\Settings", True)
        reg.SaveOption("Velvotro", "DefaultPortal", m.DefaultWeb, True, "\Settings", False)
        reg.SaveOption("Velvotro", "DefaultPortal2", m.DefaultWeb2, True, "\Settings", False)
        reg.SaveOption("Velvotro", "CheckVirus", m.CheckVirus, True, "\Settings", True)
        reg.SaveOption("Velvotro", "TemplatePath2", m.TemplatePath, True, "\Settings", False)
        reg.SaveOption("Velvotro", "XSDPath", m.XSDPath, True, "\Settings", False)
        reg.SaveOption("Velvotro", "DocPath", m.DocPath, True, "\Settings", False)
        reg.SaveOption("Velvotro", "SplitView", m.SplitView, True, "\Settings", False)
        reg.SaveOption("Velvotro", "PreferIPLogin", m.PreferIPLogin, True, "\Settings", False)
        reg.SaveOption("Velvotro", "RevisionNoFormat", m.RevisionNoFormat, True, "\Settings", False)
        reg.SaveOption("Velvotro", "RevisionSubNoFormat", m.RevisionSubNoFormat, True, "\Settings", False)
        reg.SaveOption("Velvotro", "SQLServer", m.SQLServer, True, "\Settings", False)
        reg.SaveOption("Velvotro", "DatabasePath", m.DatabasePath, True, "\Settings", False)
        reg.SaveOption("Velvotro", "IncludeAutoCad", m.IncludeAutoCad, True, "\Settings", True)
        reg.SaveOption("Velvotro", "DomainServer", m.DomainServer, True, "\Settings", False)
        reg.SaveOption("Velvotro", "AutoNumerate", m.AutoNumerate, True, "\Settings", False)
        reg.SaveOption("Velvotro", "HurtigVisningDriver", m.PreviewDriver, True, "\Settings", False)
        reg.SaveOption("Velvotro", "HurtigVisningTemplate", m.PreviewTemplate, True, "\Settings", False)
        reg.SaveOption("Velvotro", "PrefetchBuildingParts", m.PrefetchBuildingParts, True, "\Settings", False)
        reg.SaveOption("Velvotro", "UseVelvotroFontFormat", m.UseVelvotroFontFormat, True, "\Settings", False)
        reg.SaveOption("Velvotro", "VelvotroFont", m.VelvotroFont, True, "\Settings", False)
        reg.SaveOption("Velvotro", "VelvotroFontSize", m.VelvotroFontSize, True, "\Settings", False)
        reg = Nothing
    End Sub
    ''' <summary>
    ''' Both history methods pass the work to RegistryServices under the application name.
    ''' WriteHistory hands the caller's array through by reference.
    ''' </summary>
    Public Function ReadHistory()
        Dim reg As RegistryServices = New RegistryServices
        ReadHistory = reg.ReadHistory("Velvotro")
    End Function
    Public Function WriteHistory(ByRef NewVal() As Object)
        Dim reg As RegistryServices = New RegistryServices
        WriteHistory = reg.WriteHistory("Velvotro", NewVal)
    End Function
End Class 'Settings
