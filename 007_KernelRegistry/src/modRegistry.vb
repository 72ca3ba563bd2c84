Imports Microsoft.Win32 'Registry references
Imports Microsoft.VisualBasic.Compatibility
Module modRegistry
	
	''' <summary>
	''' Creates a GUID and returns it in its default string form (hexadecimal digits separated by hyphens, without braces)
	''' </summary>
	''' <returns>String form of the new GUID</returns>
	Function CreateGUID() As String
		Return (System.Guid.NewGuid.ToString)
	End Function
	
	
	''' <summary>
	''' Reads the value specified by the LeafKey string and the ValueName string.
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf in question. If it does not exist Nothing is returned</param>
	''' <param name="ValueName">String containing value name to read </param>
	''' <returns>The value read which can be any one of several data types. Cast it appropriately</returns>
	Function RegReadValue(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String, _
			ByVal ValueName As String) As Object
		' Registry.GetValue needs the root name at the start of the path, which BuildLeafString
		' adds. A missing key or a missing value gives Nothing, and an empty ValueName reads the
		' key's default value.
		Return Registry.GetValue(BuildLeafString(regRootType, _
		LeafKey), ValueName, Nothing)
	End Function
	
	''' <summary>
	''' Writes a value of the specified type to the registry.
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf in question, not including root key. Creates if missing</param>
	''' <param name="ValueName">String containing value name to write </param>
	''' <param name="ValueType">Any of the Regtype_ values in the type library such as Regtype_string</param>
	''' <param name="NewVal">The value to write</param>
	''' <returns>Nothing</returns>
	Function RegWriteValue(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String, _
			ByVal ValueName As String, _
			ByVal ValueType As RegObj.RegValueType, _
			ByVal NewVal As Object)
		' CreateSubKey opens the key writable and creates any missing part of the path first. A
		' type with no Case in RegValueType arrives as Unknown, and SetValue then picks the kind
		' from the .NET type of NewVal.
		RegRootKey(regRootType).CreateSubKey(LeafKey).SetValue(ValueName, NewVal, RegValueType(ValueType))
	End Function
	
	''' <summary>
	''' Creates the needed keys in the path
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf in question, not including root key. Creates if missing</param>
	''' <returns> the last key specified in the path as a RegObj.RegKey object</returns>
	Function RegCreateKey(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String) As RegObj.RegKey
		' Walks the path from the root, adding each part that is missing. Example: "Software\App"
		' under HKEY_CURRENT_USER is handled as part 2 "Software" and part 3 "App", and the empty
		' part 4 ends the loop.
		Dim objReg As New RegObj.RegistryClass()
		Dim refKey As RegObj.RegKey, parentKey As RegObj.RegKey
		Dim sFirstPart As String
		Dim dwItemIndex As Short
		' Part 1 is the root name, which parentKey already holds.
		dwItemIndex = 2
		LeafKey = BuildLeafString(regRootType, LeafKey)
		parentKey = objReg.RegKeyFromString("\" & _
				RegGetRootString(regRootType) & "\")
		Do
			sFirstPart = ParseString(LeafKey, "\", dwItemIndex)
			If Len(sFirstPart) > 0 Then
				' Cleared so the key found for the previous part is not taken as this one.
				refKey = Nothing
				' Any error from Item leaves refKey as Nothing, which counts as missing and leads
				' to Add.
				On Error Resume Next
				
				refKey = parentKey.SubKeys.Item(sFirstPart)
				
				On Error GoTo 0
				If refKey Is Nothing Then parentKey.SubKeys.Add(sFirstPart)
				parentKey = parentKey.SubKeys.Item(sFirstPart)
				dwItemIndex = dwItemIndex + 1
			End If
		Loop While Len(sFirstPart)
		Return parentKey
	End Function
	
	''' <summary>
	''' Parses the given string into chunks based on the string to be used as the separator
	''' </summary>
	''' <param name="sSource">ByRef string to be parsed</param>
	''' <param name="sSeparator">The string to be used as the separator</param>
	''' <param name="dwItemNo">Which chunk should be returned</param>
	''' <returns>the specified chunk of the string as a string</returns>
	Function ParseString(ByRef sSource As String, _
				ByVal sSeparator As String, _
				ByVal dwItemNo As Integer) As String
		
		' Parts count from 1. Example: "HKEY_CURRENT_USER\Software" with item 2 finds separators
		' at 18 and 27 and returns Mid from 19 for 8 characters, "Software".
		Dim dwCount, dwCurPos, dwStartPos As Integer
		
		dwCurPos = 0
		' A backslash is appended so the last part also ends in a separator when splitting on
		' backslashes. It is cut off again before return, so the ByRef string comes back
		' unchanged.
		sSource = sSource & "\"
		Do
			' Assumes a one-character separator.
			dwStartPos = dwCurPos + 1
			dwCurPos = InStr(dwCurPos + 1, sSource, sSeparator)
			
			dwCount = dwCount + 1
			
		Loop Until dwCurPos = 0 Or dwCount = dwItemNo
		
		' Past the last part, or for an item number below 1, the result stays Nothing, which Len
		' reads as 0.
		If dwCurPos > 0 Then
			ParseString = Mid(sSource, dwStartPos, (dwCurPos - dwStartPos))
		End If
		'     remove trailing string
		sSource = Left(sSource, Len(sSource) - 1)
	End Function
	
	''' <summary>
	''' Creates a value in the specified key or any key if the specificied key is an object caller
	''' Unless it is known that indeed such a key is present and writable always
	''' test for the presence of the intended Regkey. This is why most of the procedures in
	''' this module include code that ensures or that assumes the existence of the specified
	''' key.
	''' </summary>
	Function CreateRegValue(ByVal refKey As RegObj.RegKey, _
			ByVal ValueName As String, _
			ByVal ValueType As RegObj.RegValueType, _
			ByVal NewVal As Object) As RegObj.RegValue
		
		refKey.Values.Add(ValueName, NewVal, ValueType)
		Return RegGetValue(refKey, ValueName)
	End Function
	
	''' <summary>
	''' Deletes the specified RegistryValue
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf, not including root key</param>
	''' <remarks>This procedure won't delete the key.</remarks>
	Function RegDeleteValue(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String, _
			ByVal ValueName As String) As Boolean
		
		
		' A missing value, or a missing key, leaves nothing to delete.
		RegRootKey(regRootType).OpenSubKey(LeafKey, True)?.DeleteValue(ValueName, False)
		Return True
	End Function
	
	''' <summary>
	''' Determines if a given key path leaf exists and returns true if it does
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf in question</param>
	''' <returns>True or False, true if it does, false if it doesn't</returns>
	Function RegLeafExists(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String) As Boolean
		' A missing key falls through to the Boolean default, False.
		If RegGetKey(regRootType, LeafKey) IsNot Nothing Then
			Return True
		End If
	End Function
	
	''' <summary>
	''' Deletes the specified RegistryKey
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf in question, not including root key. Throws error if missing</param>
	''' <returns>True</returns>
	''' <remarks>To delete a key it must not have any subkeys</remarks>
	Function RegDeleteKey(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String) As Boolean
		
		RegRootKey(regRootType).DeleteSubKey(LeafKey, True)
		Return True
	End Function
	
	''' <summary>
	''' Returns the specified RegistryKey  If it does not exists it returns nothing
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf, not including root key</param>
	Function RegGetKey(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String) As RegObj.RegKey
		Dim reg As RegObj.RegistryClass
		Dim reg_key As RegistryKey
		
		' This open only tests existence. The returned object comes from RegObj using the full
		' path.
		reg_key = RegRootKey(regRootType).OpenSubKey(LeafKey)
		If reg_key Is Nothing Then
			Return Nothing
		Else
			reg = New RegObj.RegistryClass
			Return reg.RegKeyFromString("\" & BuildLeafString(regRootType, _
			LeafKey))
		End If
	End Function
	
	''' <summary>
	''' Returns the specified RegistryValue if it exists
	''' </summary>
	Function RegGetValue(ByVal refKey As RegObj.RegKey, ByVal ValueName As String) As RegObj.RegValue
		Return refKey.Values.Item(ValueName)
	End Function
	
	''' <summary>
	''' Creates a string properly specifying the string path to the specified leaf key
	''' </summary>
	''' <param name="regRootType">Any valid HKEY_ value</param>
	''' <param name="LeafKey">the full string path to the leaf in question, not including root key.</param>
	''' <returns>The full string path to the leaf</returns>
	Function BuildLeafString(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String) As String
		' Outer spaces and backslashes are dropped, so " \Software\App\ " under HKEY_CURRENT_USER
		' gives "HKEY_CURRENT_USER\Software\App". An empty leaf gives the root name alone.
		LeafKey = TrimExtra(LeafKey, "\")
		If Len(LeafKey) > 0 Then
			BuildLeafString = RegGetRootString(regRootType) & "\" & LeafKey
		Else
			BuildLeafString = RegGetRootString(regRootType)
		End If
	End Function
	
	''' <summary>
	''' Trims extraneous character from the specified string
	''' </summary>
	''' <param name="strValue">String from which to remove trailing characters</param>
	''' <param name="strExtra">Character to trim from start and end of string such as \</param>
	''' <returns>The string with extraneous characters removed</returns>
	Public Function TrimExtra(ByVal strValue As String, ByVal strExtra As String) As String
		Dim intPos As Integer
		Dim flgEnd As Boolean
		'    trim from the end of the string
		strValue = Trim(strValue)
		' Only the ends are trimmed. With "\", "\\a\b\\" gives "a\b", and a string made only of
		' "\" gives an empty string.
		intPos = Len(strValue)
		flgEnd = False
		Do While intPos > 0 And Not flgEnd
			' Compares one character, so a longer strExtra never matches and nothing is trimmed.
			If Mid(strValue, intPos, 1) = strExtra Then
				intPos = intPos - 1
			Else
				flgEnd = True
			End If
		Loop
		strValue = Left(strValue, intPos)
		'     trim from the start of the string
		intPos = 1
		flgEnd = False
		Do While intPos <= Len(strValue) And Not flgEnd
			If Mid(strValue, intPos, 1) = strExtra Then
				intPos = intPos + 1
			Else
				flgEnd = True
			End If
		Loop
		TrimExtra = Mid(strValue, intPos)
	End Function
	
	''' <summary>
	''' returns the type for the specified value
	''' </summary>
	''' <param name="ValueType">One of the Regobj.Regvaluetypes </param>
	''' <returns>The specified enum for the RegObj.RegValueType</returns>
	''' <remarks>Converts from RegOjb.RegValueType to Microsoft.Win32.RegistryValueKind</remarks>
	Private Function RegValueType(ByVal ValueType As RegObj.RegValueType) As Microsoft.Win32.RegistryValueKind
		Select Case ValueType
			Case RegObj.RegValueType.BIN             ' Binary value
				RegValueType = RegistryValueKind.Binary
			Case RegObj.RegValueType.EXPSZ            ' String expandable value with %var%
				RegValueType = RegistryValueKind.ExpandString
			Case RegObj.RegValueType.QWRD     ' Numeric value
				RegValueType = RegistryValueKind.QWord
			Case RegObj.RegValueType.REG_DWORD
				RegValueType = RegistryValueKind.DWord
			Case RegObj.RegValueType.MSZ           ' Multi-string value
				RegValueType = RegistryValueKind.MultiString
			Case RegObj.RegValueType.NONE          ' No value type
				RegValueType = RegistryValueKind.Unknown
			Case RegObj.RegValueType.SZ             ' String value
				RegValueType = RegistryValueKind.String
		End Select
	End Function
	
	''' <summary>
	''' Converts from the Enums_NET regroot enums to .net root keys
	''' </summary>
	''' <param name="regRootType">One of the Enums_NET HKEY_ values</param>
	''' <returns>The appropriate RegistryKey object</returns>
	''' <remarks>Converts from Enums_NET.enmRegRoot to Microsoft.Win32.RegistryKey </remarks>
	Private Function RegRootKey(ByVal regRootType As Enums.enmRegRoot) As Microsoft.Win32.RegistryKey
		' An undefined root has no Case and returns Nothing, so the caller's next member call
		' fails. RegGetRootString raises its own error instead.
		Select Case regRootType
			Case Enums.enmRegRoot.HKEY_CLASSES_ROOT 'HKEY_CLASSES_ROOT
				RegRootKey = Registry.ClassesRoot
			Case Enums.enmRegRoot.HKEY_LOCAL_MACHINE  'HKEY_LOCAL_MACHINE
				RegRootKey = Registry.LocalMachine
			Case Enums.enmRegRoot.HKEY_CURRENT_USER 'HKEY_CURRENT_USER
				RegRootKey = Registry.CurrentUser
			Case Enums.enmRegRoot.HKEY_USERS  'HKEY_USERS
				RegRootKey = Registry.Users
			Case Enums.enmRegRoot.HKEY_CURRENT_CONFIG  'HKEY_CURRENT_CONFIG
				RegRootKey = Registry.CurrentConfig
			Case Enums.enmRegRoot.HKEY_PERFORMANCE_DATA 'HKEY_PERFORMANCE_DATA
				RegRootKey = Registry.PerformanceData
		End Select
	End Function
	
	''' <summary>
	''' Returns the string format of the given root key type enum value
	''' </summary>
	''' <param name="regRootType">One of the Enums_NET HKEY_ values</param>
	''' <returns>The string corresponding to that type of registry root key</returns>
	Public Function RegGetRootString(ByVal regRootType As Enums.enmRegRoot) As String
		
		Select Case regRootType
			Case Enums.enmRegRoot.HKEY_CLASSES_ROOT 'HKEY_CLASSES_ROOT
				RegGetRootString = "HKEY_CLASSES_ROOT"
			Case Enums.enmRegRoot.HKEY_PERFORMANCE_DATA 'HKEY_PERFORMANCE_DATA
				RegGetRootString = "HKEY_PERFORMANCE_DATA"
			Case Enums.enmRegRoot.HKEY_CURRENT_USER  'HKEY_CURRENT_USER
				RegGetRootString = "HKEY_CURRENT_USER"
			Case Enums.enmRegRoot.HKEY_LOCAL_MACHINE  'HKEY_LOCAL_MACHINE
				RegGetRootString = "HKEY_LOCAL_MACHINE"
			Case Enums.enmRegRoot.HKEY_USERS  'HKEY_USERS
				RegGetRootString = "HKEY_USERS"
			Case Enums.enmRegRoot.HKEY_CURRENT_CONFIG  'HKEY_CURRENT_CONFIG
				RegGetRootString = "HKEY_CURRENT_CONFIG"
			Case Else
				Err.Raise(vbObjectError + 1, , "Root key invalid. Enter valid root enum value")
		End Select
	End Function
	
	''' <summary>
	''' Passed an array of strings and a prefix for value names creates values for each item in the array
	''' with the value names being generated from the index, or being the prefix followed by the index
	''' </summary>
	Public Function RegCreateValueList(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String, _
			ByRef arrValues() As Object, _
	Optional ByVal ValueNamePrefix As String = "") As Boolean
		
		Dim x As Integer
		Dim intCount As Integer
		' Names count from 0 whatever LBound is, and every item is written as a string. Example:
		' three items give "a", "b", "c", or with prefix "Item", "Item0" to "Item2". Other values
		' already in the key stay.
		If Len(ValueNamePrefix) = 0 Then
			For x = LBound(arrValues) To UBound(arrValues)
				RegWriteValue(regRootType, LeafKey, _
			CreateValueNameFromIndex(intCount), _
			RegObj.RegValueType.SZ, CStr(arrValues(x)))
				intCount = intCount + 1
			Next
		Else
			For x = LBound(arrValues) To UBound(arrValues)
				RegWriteValue(regRootType, LeafKey, _
			ValueNamePrefix & CStr(intCount), _
			RegObj.RegValueType.SZ, CStr(arrValues(x)))
				intCount = intCount + 1
			Next
		End If
		Return True
	End Function
	
	''' <summary>
	''' Returns an array of keys present in the specified key. If none
	''' present returns Nothing
	''' </summary>
	''' <param name="regRootType">One of the Enums_NET HKEY_ values</param>
	''' <param name="ParentLeafKey">The path specifying the parent key</param>
	''' <returns>Array of key names</returns>
	Public Function RegReadKeys(ByVal regRootType As Enums.enmRegRoot, _
			ByVal ParentLeafKey As String) As Object
		Dim dwKeyCtr As Integer
		
		' Errors jump to NORMAL_RETURN. A missing parent makes objParent Nothing and For Each
		' fails, so missing and empty keys both return Nothing.
		On Error GoTo NORMAL_RETURN
		Dim objParent As RegObj.RegKey 'RegObj.RegKey
		Dim objKey As RegObj.RegKey 'RegObj.RegKey
		Dim arrKeys() As Object
		
		objParent = RegGetKey(regRootType, ParentLeafKey)
		For Each objKey In objParent.SubKeys
			
			ReDim Preserve arrKeys(dwKeyCtr)
			arrKeys(dwKeyCtr) = objKey.Name
			dwKeyCtr = dwKeyCtr + 1
		Next
		
		If dwKeyCtr > 0 Then
			RegReadKeys = VB6.CopyArray(arrKeys)
		Else
			RegReadKeys = Nothing
		End If
		Exit Function
		
NORMAL_RETURN: 
		RegReadKeys = Nothing
	End Function
	
	''' <summary>
	''' Reads the values in the specified key returning an array
	''' </summary>
	''' <param name="regRootType">One of the Enums_NET HKEY_ values</param>
	''' <param name="LeafKey">The path specifying the Regkey</param>
	''' <returns>Object containing a 2 dimensional array of names and values</returns>
	''' <remarks>The array will be two dimensional, (0, n) = Name and (1, n) = Value
	''' for each value in the key.</remarks>
	Public Function RegReadValueList(ByVal regRootType As Enums.enmRegRoot, _
			ByVal LeafKey As String) As Object
		Dim dwCount As Integer
		Dim objKey As RegObj.RegKey
		Dim objValue As RegObj.RegValue
		Dim arrKeys(,) As Object
		' Any error, including a missing key, returns Nothing and drops the rows already filled.
		On Error GoTo NORMAL_RETURN
		
		objKey = RegGetKey(regRootType, LeafKey)
		
		' With no values the upper bound is -1, the loop is skipped and the dwCount check returns
		' Nothing.
		ReDim arrKeys(1, objKey.Values.Count - 1)
		
		For Each objValue In objKey.Values
			arrKeys(0, dwCount) = objValue.Name
			arrKeys(1, dwCount) = objValue.Value
			
			dwCount = dwCount + 1
		Next
		
		
		If dwCount = 0 Then
			Exit Function
		Else
			RegReadValueList = VB6.CopyArray(arrKeys)
		End If
		
		Exit Function
		
NORMAL_RETURN: 
		RegReadValueList = Nothing
	End Function
	
	''' <summary>
	''' Creates an all lower case value name generated based on the position in
	''' the array.
	''' </summary>
	''' <param name="index">Index in an array of values</param>
	''' <returns>Value name to be applied to value based on index</returns>
	Public Function CreateValueNameFromIndex(ByVal index As Integer) As String
		Dim bytByte, bytByte2 As Byte
		' Indexes 0 to 25 give "a" to "z". Beyond that, index \ 26 picks the first letter and
		' index Mod 26 the second, so 26 gives "ba", 27 gives "bb" and 675 gives "zz". A negative
		' index, or one of 6656 or more, does not fit a Byte and raises an overflow error.
		bytByte = index Mod 26
		bytByte2 = index \ 26
		If bytByte2 > 0 Then
			CreateValueNameFromIndex = Chr(bytByte2 + 97) & Chr(bytByte + 97)
		Else
			CreateValueNameFromIndex = Chr(bytByte + 97)
		End If
	End Function
	
End Module
