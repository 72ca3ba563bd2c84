' Exposes the modRegistry helpers as shared functions of a class carrying a COM ProgId, most
' forwarding their arguments unchanged and returning the module's result. The last four read fixed
' keys through RegReadValue, which yields Nothing when the key or value is absent, and interpret
' what comes back.
Imports Microsoft.Win32
<System.Runtime.InteropServices.ProgId("RegistryServices_NET.RegistryServices")> Public Class RegistryServices
	

	Shared Function CreateGUID() As String
		CreateGUID = modRegistry.CreateGUID()
	End Function

	''' <summary>
	''' Joins the root name and LeafKey into a full path and reads it through Registry.GetValue; an
	''' empty ValueName reads the key's default value.
	''' </summary>
	Shared Function RegReadValue(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String, ByVal ValueName As String) As Object
		''entrypoint to RegReadValue
		RegReadValue = modRegistry.RegReadValue(regRootType, LeafKey, ValueName)
	End Function

	''' <summary>
	''' Creates any missing keys along LeafKey before writing, and the returned Object carries no
	''' result.
	''' </summary>
	Shared Function RegWriteValue(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String, ByVal ValueName As String, ByVal ValueType As RegObj.RegValueType, ByVal NewVal As Object) As Object
		''entrypoint to modRegistry.RegWriteValue
		RegWriteValue = modRegistry.RegWriteValue(regRootType, LeafKey, ValueName, ValueType, NewVal)
	End Function

	Shared Function RegCreateKey(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String) As RegObj.RegKey
		''entrypoint to modRegistry.RegCreateKey
		RegCreateKey = modRegistry.RegCreateKey(regRootType, LeafKey)
	End Function

	''' <summary>
	''' A backslash is appended to sSource and removed before returning, so the caller's string ends
	''' unchanged; items count from 1, and an item past the end returns Nothing.
	''' </summary>
	Shared Function ParseString(ByRef sSource As String, ByVal sSeparator As String, ByVal dwItemNo As Integer) As String
		''entrypoint to ParseString
		ParseString = modRegistry.ParseString(sSource, sSeparator, dwItemNo)
	End Function

	Shared Function CreateRegValue(ByVal refKey As RegObj.RegKey, ByVal ValueName As String, ByVal ValueType As RegObj.RegValueType, ByVal NewVal As Object) As RegObj.RegValue
		''entrypoint to CreateRegValue
		CreateRegValue = modRegistry.CreateRegValue(refKey, ValueName, ValueType, NewVal)
	End Function

	Shared Function RegDeleteValue(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String, ByVal ValueName As String) As Boolean
		''entrypoint to RegDeleteValue
		RegDeleteValue = modRegistry.RegDeleteValue(regRootType, LeafKey, ValueName)
	End Function

	Shared Function RegLeafExists(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String) As Boolean
		''entrypoint to RegLeafExists
		RegLeafExists = modRegistry.RegLeafExists(regRootType, LeafKey)
	End Function

	''' <summary>
	''' DeleteSubKey raises an exception when LeafKey is missing or still has subkeys; otherwise
	''' this returns True.
	''' </summary>
	Shared Function RegDeleteKey(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String) As Boolean
		''entrypoint to RegDeleteKey
		RegDeleteKey = modRegistry.RegDeleteKey(regRootType, LeafKey)
	End Function

	Shared Function RegGetKey(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String) As RegObj.RegKey
		'entrypoint to RegGetKey
		RegGetKey = modRegistry.RegGetKey(regRootType, LeafKey)
	End Function

	Shared Function RegGetValue(ByVal refKey As RegObj.RegKey, ByVal ValueName As String) As RegObj.RegValue
		'entrypoint to RegGetValue
		RegGetValue = modRegistry.RegGetValue(refKey, ValueName)
	End Function

	''' <summary>
	''' Spaces and then backslashes are trimmed from both ends of LeafKey, so HKEY_CURRENT_USER with
	''' \Software\App\ gives HKEY_CURRENT_USER\Software\App, and an empty LeafKey gives the root
	''' name alone.
	''' </summary>
	Shared Function BuildLeafString(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String) As String
		'entrypoint to BuildLeafString
		BuildLeafString = modRegistry.BuildLeafString(regRootType, LeafKey)
	End Function

	Shared Function TrimExtra(ByVal strValue As String, ByVal strExtra As String) As String
		'entrypoint to TrimExtra
		TrimExtra = modRegistry.TrimExtra(strValue, strExtra)
	End Function

	Shared Function RegGetRootString(ByVal regRootType As Enums.enmRegRoot) As String
		'entrypoint to RegGetRootString
		RegGetRootString = modRegistry.RegGetRootString(regRootType)
	End Function

	''' <summary>
	''' Every element is written as a string value named a, b, ... when no prefix is given, else
	''' prefix plus 0, 1, 2, counting from 0 whatever the array's lower bound.
	''' </summary>
	Shared Function RegCreateValueList(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String, ByRef arrValues() As Object, Optional ByVal ValueNamePrefix As String = "") As Boolean
		'entrypoint to RegCreateValueList
		RegCreateValueList = modRegistry.RegCreateValueList(regRootType, LeafKey, arrValues, ValueNamePrefix)
	End Function

	Shared Function RegReadKeys(ByVal regRootType As Enums.enmRegRoot, ByVal ParentLeafKey As String) As Object
		'entrypoint to RegReadKeys
		RegReadKeys = modRegistry.RegReadKeys(regRootType, ParentLeafKey)
	End Function

	Shared Function RegReadValueList(ByVal regRootType As Enums.enmRegRoot, ByVal LeafKey As String) As Object
		'entrypoint to RegReadValueList
		RegReadValueList = modRegistry.RegReadValueList(regRootType, LeafKey)
	End Function

	''' <summary>
	''' Uses base 26 with a as 0: index 0 gives a, 25 gives z, 26 gives ba and 27 gives bb.
	''' </summary>
	Shared Function CreateValueNameFromIndex(ByVal index As Integer) As String
		'entrypoint to CreateValueNameFromIndex
		CreateValueNameFromIndex = modRegistry.CreateValueNameFromIndex(index)
	End Function

	Shared Function GetIEversion(ByRef nMajor As Short, ByRef nMinor As Short, ByRef nRevision As Short) As String


		Dim sVer, sMajor, sMinor, sRevision As String

		nMajor = 1
		nMinor = 0
		nRevision = 0

		sVer = RegReadValue(Enums.enmRegRoot.HKEY_LOCAL_MACHINE, "Software\Microsoft\Internet Explorer", "Version")

		'Find dot location
		Dim dotLoc1 As Integer
		Dim dotLoc2 As Integer
		Dim dotLoc3 As Integer


		'Get service version (if present) and start searching
		Dim sSvcVer As String
		' A non-empty svcVersion replaces Version; a missing one reads as Nothing, which compares
		' equal to vbNullString and keeps Version.
		sSvcVer = RegReadValue(Enums.enmRegRoot.HKEY_LOCAL_MACHINE, "Software\Microsoft\Internet Explorer", "svcVersion")
		If sSvcVer <> vbNullString Then
			sVer = sSvcVer
		End If


		' The three dot positions split the text: 11.0.9600.12345 has dots at 2, 4 and 9, giving
		' major 11, minor 0 and revision 9600, with everything after the third dot dropped.
		dotLoc1 = sVer.IndexOf(".")

		dotLoc2 = sVer.IndexOf(".", (dotLoc1 + 1))

		dotLoc3 = sVer.IndexOf(".", (dotLoc2 + 1))

		sMajor = sVer.Substring(0, (dotLoc1 - 0))
		sMinor = sVer.Substring(dotLoc1 + 1, (dotLoc2 - (dotLoc1 + 1)))
		sRevision = sVer.Substring(dotLoc2 + 1, (dotLoc3 - (dotLoc2 + 1)))

		nMajor = CShort(sMajor)
		nMinor = CShort(sMinor)
		nRevision = CShort(sRevision)

		GetIEversion = sVer

	End Function

	Shared Function JETstatus() As Boolean
		' An empty value name reads the key's default value, so this is True only when the key
		' exists with that default set.
		JETstatus = (Not IsNothing(RegReadValue(Enums.enmRegRoot.HKEY_CLASSES_ROOT, "Microsoft.Jet.OLEDB.4.0", "")))
	End Function

	Shared Function MSWordVersion() As String
		MSWordVersion = RegReadValue(Enums.enmRegRoot.HKEY_CLASSES_ROOT, "Word.Application\CurVer", "")
	End Function

	Shared Function GetAppPath(ByRef sPath As String) As String

		' The same value is read twice, once into the ByRef sPath and once as the return value.
		sPath = RegReadValue(Enums.enmRegRoot.HKEY_LOCAL_MACHINE, "Software\Velvotro\Settings", "AppPath")
		GetAppPath = RegReadValue(Enums.enmRegRoot.HKEY_LOCAL_MACHINE, "Software\Velvotro\Settings", "AppPath")

	End Function

End Class
