Imports Microsoft.VisualBasic.Compatibility.VB6

Public Module Enums
	''' <summary>
	''' Values start at 1, so 0 is not a member of this enum.
	''' </summary>
	Public Enum enmAccessCredentials
		acGuest = 1
		acStampUser = 2
		acUser = 3
		acProjectAdmin = 4
		acDatabaseAdmin = 5
		' The names the callers use, by level: 1 read only (guest), 2 limited user, 3 user,
		' 4 project administrator; for the database level 2 is full control.
		Gæst = acGuest
		[ReadOnly] = acGuest
		acReadOnly = acGuest
		acRead = acGuest
		READ_ONLY = acGuest
		reader = acGuest
		Begrænset = acStampUser
		User = acStampUser
		NoExclusiveAccess = acStampUser
		acFullControl = acStampUser
		Standard = acUser
		ProjectLeader = acUser
		CanWrite = acUser
		ProjektAdminstrator = acProjectAdmin
		ProjectAdministrator = acProjectAdmin
		acAdministrator = acProjectAdmin
		CanAdministrate = acProjectAdmin
		MANAGE = acProjectAdmin
		ACCESS_CHIEF_USER = acProjectAdmin
		acSuperAccess = acProjectAdmin
		administrator = acProjectAdmin
	End Enum

	''' <summary>
	''' Groups of the lines that LogCallback hands to its listeners.
	''' </summary>
	Public Enum enmLogGroup
		Debug
		[Error]
		Sql
		KERNEL
		debugging = Debug
	End Enum

	Public Enum enmMessageType
		SystemInfo = 0
	End Enum
End Module

''' <summary>
''' The log group each service logs its own lines under.
''' </summary>
Public Module Components
	Public Const MODULE_DATABASESERVICES As Enums.enmLogGroup = Enums.enmLogGroup.Debug
End Module

''' <summary>
''' Exposed to COM under the ProgId given. Every method that opens the XML file locks it as thread 0
''' through MUTEX_Enter and MUTEX_Exit, and loads it afresh, so nothing is kept between calls.
''' </summary>
<System.Runtime.InteropServices.ProgId("XMLServices_NET.XMLServices")> Public Class XMLServices

#Region "Members"
	' I put this here to prevent people from mistakenly thinking its optional.
	' you'll always pass 0, so lets always define it that way.
	Private Const THREADNO As Short = 0

#End Region

#Region "Events"
	Public Shared Event mLogEvent As mLogEventEventHandler

#End Region

#Region "Declarations"

	''' <summary>
	''' Blocks the calling thread for the given number of milliseconds; MUTEX_Enter uses it to pause
	''' between checks of the flag files.
	''' </summary>
	Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

	''' <summary>
	''' A ByVal String in a Declare is passed to the API as a writable ANSI buffer whose content is
	''' copied back. That is how GetComputerName and GetTempPathA fill the caller's string.
	''' </summary>
	Private Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal sBuffer As String, ByRef lSize As Int32) As Int32

	Private Declare Function GetTempPathA Lib "kernel32" (ByVal nBufferLength As Int32, ByVal lpBuffer As String) As Int32

#End Region

#Region "Public Methods"

	' _________________________________________________________________________________
	'
	' NAME:				BuildElementList
	'
	' SYNOPSIS:         Set oNodeList = BuildElementList(strXMLfilePath, strXMLelement, bUpdateLastProcessedByVelvotro, [strLastProcessedByVelvotro], [strExchangePartnerID])
	'
	' DESCRIPTION:		Lists all of the elements of type "strXMLelement".
	' _________________________________________________________________________________

	Public Function BuildElementList(ByVal strXMLfilePath As String, _
									 ByVal strXMLelement As Object, _
									 ByVal bUpdateLastProcessedByVelvotro As Object, _
									 Optional ByRef strLastProcessedByVelvotro As String = "", _
									 Optional ByRef strExchangePartnerID As String = "") As MSXML2.IXMLDOMNodeList

		' Returns every element named strXMLelement anywhere in the file, e.g. "Occurrence"
		' becomes the XPath "//Occurrence". The lock is held from MUTEX_Enter to MUTEX_Exit with
		' no handler in between. An error there leaves the thread 0 flag file in place, for
		' example a root that is not Exchange_Block or a missing Exchange_Partner_ID attribute.
		Dim xmlDoc As New MSXML2.DOMDocument
		Dim oNodeList As MSXML2.IXMLDOMNodeList

		'==========================================================================
		' Query the appropriate node(s) from the xml map document using DOM
		' rather than using a delete and parse XSLT transformation. Advantage is
		' it is much less memory intensive and faster processing of larger input
		' xml map files.
		' 
		' Assume no error trapping is required here at the lower level of 
		' processing as we have not yet requested "deletion" of a new node list
		' created using selectNodes in DOMDocument. 
		' Error trapping is to be taken higher in the call stack and only once
		' at this stage as repeated calls may be made in the course of this one
		' executable. 
		'==========================================================================

		xmlDoc.async = False

		'==========================================================================
		' wait for the mutex to be released before the file is loaded into memory
		'==========================================================================
		MUTEX_Enter(strXMLfilePath, 0)

		' load the document to be updated from file
		xmlDoc.load(strXMLfilePath)

		' get the external partner's id
		strExchangePartnerID = CStr(xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("Exchange_Partner_ID").nodeTypedValue)


		' get the nodes of the type specified
		oNodeList = xmlDoc.selectNodes("//" & strXMLelement)

		'==========================================================================
		' Get date of last update to Velvotro (if one exists)
		' ... and return to calling procedure
		'
		' "..." assume error trapping is not required at this lower level of
		' coding as all external (i.e. user caused) errors are detected and
		' handled at these lower levels.
		' Errors to be dealt with at the highest level in the call stack.
		'==========================================================================

		If Not oNodeList Is Nothing AndAlso _
		   Not IsNothing(strLastProcessedByVelvotro) AndAlso _
		   Not xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("LastProcessedByVelvotro") Is Nothing Then

			' The value is read before the timestamp update below. So the caller receives the
			' previous LastProcessedByVelvotro, not the one this call writes. The default "" is
			' not Nothing, so the read happens unless a caller passes Nothing. When the attribute
			' is missing, the ByRef value is left unchanged.
			strLastProcessedByVelvotro = CType(xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("LastProcessedByVelvotro").nodeTypedValue, String)

		End If


		' bUpdateLastProcessedByVelvotro is an Object converted to Boolean here: Nothing counts as
		' False and any non-zero number as True. The save rewrites the whole file while the lock
		' is still held.
		If bUpdateLastProcessedByVelvotro Then

			'==========================================================================
			' update the date of last update to Velvotro
			'
			' assume that error trapping is not required at this lower level of
			' coding (i.e. the user can be asked to try again).
			' Errors should be dealt with at the highest level in the call stack.
			'==========================================================================

			UpdateVelvotroTimestamp(xmlDoc)

			' save the updated document
			xmlDoc.save(strXMLfilePath)

		End If

		' The list comes from the document as loaded in this call. Changes made to the file after
		' the lock is released do not show in it.
		BuildElementList = oNodeList

		'==========================================================================
		' Clean up references
		'==========================================================================

		oNodeList = Nothing

		'==========================================================================
		' clear the mutex
		'==========================================================================
		MUTEX_Exit(strXMLfilePath, 0)

		xmlDoc = Nothing

	End Function


	' _________________________________________________________________________________
	'
	' NAME:				BuildDeletedElementList
	'
	' DESCRIPTION:		Lists all of the elements of type "strXMLelement" which do NOT 
	'					have "strReferenceElement" as a child element.
	' _________________________________________________________________________________

	Public Function BuildDeletedElementList(ByVal strXMLfilePath As String, _
											ByVal strXMLelement As Object, _
											ByVal strReferenceElement As Object, _
											ByVal bUpdateLastProcessedByVelvotro As Object, _
											Optional ByRef strLastProcessedByVelvotro As String = "", _
											Optional ByRef strExchangePartnerID As String = "") As MSXML2.IXMLDOMNodeList


		' Returns elements named strXMLelement that have no child named strReferenceElement. For
		' example, "BuildingPartDefinition" and "VelvotroID" give
		' "//BuildingPartDefinition[not(VelvotroID)]". Both names go into the XPath as given. Lock
		' and error rules are as in BuildElementList.
		Dim xmlDoc As New MSXML2.DOMDocument
		Dim oNodeList As MSXML2.IXMLDOMNodeList


		'==========================================================================
		' Query the appropriate node(s) from the xml map document using DOM
		' rather than using a delete and parse XSLT transformation. Advantage is
		' it is much less memory intensive and faster processing of larger input
		' xml map files.
		' 
		' Assume no error trapping is required here at the lower level of 
		' processing as we have not yet requested "deletion" of a new node list
		' created using selectNodes in DOMDocument. 
		' Error trapping is to be taken higher in the call stack and only once
		' at this stage as repeated calls may be made in the course of this one
		' executable. 
		'==========================================================================

		xmlDoc.async = False

		'==========================================================================
		' wait for the mutex to be released before the file is loaded into memory
		'==========================================================================
		MUTEX_Enter(strXMLfilePath, 0)

		' load the document to be updated from file
		xmlDoc.load(strXMLfilePath)

		' get the external partner's id
		strExchangePartnerID = CStr(xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("Exchange_Partner_ID").nodeTypedValue)


		' get the nodes of the type specified
		oNodeList = xmlDoc.selectNodes("//" & strXMLelement & "[not(" & strReferenceElement & ")]")

		'==========================================================================
		' Get date of last update to Velvotro (if one exists)
		' ... and return to calling procedure
		'
		' "..." assume error trapping is not required at this lower level of
		' coding as all external (i.e. user caused) errors are detected and
		' handled at these lower levels.
		' Errors to be dealt with at the highest level in the call stack.
		'==========================================================================

		If Not oNodeList Is Nothing AndAlso _
		   Not IsNothing(strLastProcessedByVelvotro) AndAlso _
		   Not xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("LastProcessedByVelvotro") Is Nothing Then

			strLastProcessedByVelvotro = CType(xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("LastProcessedByVelvotro").nodeTypedValue, String)

		End If


		If bUpdateLastProcessedByVelvotro Then

			'==========================================================================
			' update the date of last update to Velvotro
			'
			' assume that error trapping is not required at this lower level of
			' coding (i.e. the user can be asked to try again).
			' Errors should be dealt with at the highest level in the call stack.
			'==========================================================================

			UpdateVelvotroTimestamp(xmlDoc)

			' save the updated document
			xmlDoc.save(strXMLfilePath)

		End If

		'==========================================================================
		' clear the mutex
		'==========================================================================
		MUTEX_Exit(strXMLfilePath, 0)

		BuildDeletedElementList = oNodeList


		'==========================================================================
		' Clean up references
		'==========================================================================

		oNodeList = Nothing
		xmlDoc = Nothing

	End Function


	' _________________________________________________________________________________
	'
	' NAME:				BuildUnreferencedElementList
	'
	' SYNOPSIS:			Set oNodeList = BuildUnreferencedElementList(strXMLfilePath, strXMLelement,
	'								  strReferenceElement, bUpdateLastProcessedByVelvotro,
	'								  [strLastProcessedByVelvotro], [strExchangePartnerID])
	'
	' DESCRIPTION:		Lists all of the elements of type "strXMLelement" which 
	'					have "strReferenceElement" as a child element.
	'					
	'					The resulting node list should be passed back to the calling
	'					procedure.
	'
	' ARGUMENTS:		strXMLfilePath			- 	path of the xml file
	'					strXMLelement			-	string reference for a node element
	'					strReferenceElement		-	string reference for a child element
	'					strLastProcessedByVelvotro	-	Optional, attribute of Exchange_Block
	'												to record the date velvotro (server side)
	'												the file was last updated.
	' _________________________________________________________________________________

	Public Function BuildUnreferencedElementList(ByVal strXMLfilePath As String, _
												 ByVal strXMLelement As Object, _
												 ByVal strReferenceElement As Object, _
												 ByVal bUpdateLastProcessedByVelvotro As Object, _
												 Optional ByRef strLastProcessedByVelvotro As String = "", _
												 Optional ByRef strExchangePartnerID As String = "") As MSXML2.IXMLDOMNodeList

		' Returns elements named strXMLelement that do have at least one child named
		' strReferenceElement, e.g. "Part" and "Ref" give "//Part[Ref]". Lock and error rules are
		' as in BuildElementList.
		Dim xmlDoc As New MSXML2.DOMDocument
		Dim oNodeList As MSXML2.IXMLDOMNodeList

		'==========================================================================
		' Query the appropriate node(s) from the xml map document using DOM
		' rather than using a delete and parse XSLT transformation. Advantage is
		' it is much less memory intensive and faster processing of larger input
		' xml map files.
		' 
		' Assume no error trapping is required here at the lower level of 
		' processing as we have not yet requested "deletion" of a new node list
		' created using selectNodes in DOMDocument. 
		' Error trapping is to be taken higher in the call stack and only once
		' at this stage as repeated calls may be made in the course of this one
		' executable. 
		'==========================================================================

		xmlDoc.async = False

		'==========================================================================
		' wait for the mutex to be released before the file is loaded into memory
		'==========================================================================
		MUTEX_Enter(strXMLfilePath, 0)

		' load the document to be updated from file
		xmlDoc.load(strXMLfilePath)

		' get the external partner's id
		strExchangePartnerID = CStr(xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("Exchange_Partner_ID").nodeTypedValue)


		' get the nodes of the type specified
		oNodeList = xmlDoc.selectNodes("//" & strXMLelement & "[" & strReferenceElement & "]")

		'==========================================================================
		' Get date of last update to Velvotro (if one exists)
		' ... and return to calling procedure
		'
		' "..." assume error trapping is not required at this lower level of
		' coding as all external (i.e. user caused) errors are detected and
		' handled at these lower levels.
		' Errors to be dealt with at the highest level in the call stack.
		'==========================================================================

		If Not oNodeList Is Nothing AndAlso _
		   Not IsNothing(strLastProcessedByVelvotro) AndAlso _
		   Not xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("LastProcessedByVelvotro") Is Nothing Then

			strLastProcessedByVelvotro = CType(xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("LastProcessedByVelvotro").nodeTypedValue, String)

		End If


		If bUpdateLastProcessedByVelvotro Then

			'==========================================================================
			' update the date of last update to Velvotro
			'
			' assume that error trapping is not required at this lower level of
			' coding (i.e. the user can be asked to try again).
			' Errors should be dealt with at the highest level in the call stack.
			'==========================================================================

			UpdateVelvotroTimestamp(xmlDoc)

			' save the updated document
			xmlDoc.save(strXMLfilePath)

		End If

		'==========================================================================
		' clear the mutex
		'==========================================================================
		MUTEX_Exit(strXMLfilePath, 0)

		BuildUnreferencedElementList = oNodeList


		'==========================================================================
		' Clean up references
		'==========================================================================

		oNodeList = Nothing
		xmlDoc = Nothing

	End Function


	' _________________________________________________________________________________
	'
	' NAME:				InsertVelvotroID
	'
	' SYNOPSIS:			Public Function InsertVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String,
	'						ByVal strServerName As String, ByVal strDBName As String, ByVal strAccessFileName as string, 
	'						ByVal strProjectGUID As String, ByVal strProjectName As String, ByVal strEntityGUID As String,
	'						[strFriendlyName As String]) As Boolean
	'						
	' DESCRIPTION:		Inserts a specific instance of velvotro ref data amongst the 
	'					node list of the same instance details.
	'
	' ARGUMENTS:		strXMLfilePath			- 	path of the xml file
	'					strExtID				-	string reference for Ext-ID
	'					strServerName			-	The data source name 
	'					strDBName				-	The data name
	'					strAccessFileName		-	The Access data or name file
	'					strProjectGUID			-	The data source [Velvotro-Project] GUID 
	'					strProjectName			-	The data source [Velvotro-Project] Name 
	'					strEntityGUID			-	The data GUID or file group GUID 
	'					strFriendlyName			-	The friendly name
	' _________________________________________________________________________________
	Public Function InsertVelvotroID(ByVal strXMLfilePath As String, _
								 ByVal strExtID As String, _
								 ByVal strServerName As String, _
								 ByVal strDBName As String, _
								 ByVal strAccessFileName As String, _
								 ByVal strProjectGUID As String, _
								 ByVal strProjectName As String, _
								 ByVal strEntityGUID As String, _
								 Optional ByVal strFriendlyName As String = "") As Boolean


		' createNode with type 1 makes an element and with type 2 an attribute. An existing
		' VelvotroID under the part is left in place, so a second call adds another one.
		' GetVelvotroID and DeleteVelvotroID act on the first one only.
		Dim xmlDoc As New MSXML2.DOMDocument
		Dim x As MSXML2.IXMLDOMElement
		Dim xChild As MSXML2.IXMLDOMNode
		Dim xnChild As MSXML2.IXMLDOMNode
		Dim oNode As MSXML2.IXMLDOMNode

		Dim sTimeStamp As String
		Dim sComputerName As String

		'==========================================================================
		' Query the appropriate node(s) from the xml map document using DOM
		' rather than using a delete and parse XSLT transformation. Advantage is
		' it is much less memory intensive and faster processing of larger input
		' xml map files.
		' 
		' Assume no error trapping is required here at the lower level of 
		' processing as we have not yet requested "deletion" of a new node list
		' created using selectNodes in DOMDocument. 
		' Error trapping is to be taken higher in the call stack and only once
		' at this stage as repeated calls may be made in the course of this one
		' executable. 
		'==========================================================================

		xmlDoc.async = False

		'==========================================================================
		' wait for the mutex to be released before the file is loaded into memory
		'==========================================================================
		MUTEX_Enter(strXMLfilePath, 0)

		' The part definition is found by an XPath equality on its ExtID child, e.g. "A12" gives
		' //BuildingPartDefinition[ExtID="A12"]. Only the first match is used. When none matches,
		' oNode is Nothing and the appendChild below raises an error with the flag file still in
		' place. An ExtID containing a double quote makes the query invalid.
		xmlDoc.load(strXMLfilePath)

		' get the specific part definition
		oNode = xmlDoc.selectNodes("//BuildingPartDefinition[ExtID=" & Chr(34) & strExtID & Chr(34) & "]").item(0)


		'==========================================================================
		' Specific processing within this one process
		' i.e. notify Velvotro that this file has been modified.
		'
		' Errors assumed to be handled in calling procedure.
		'==========================================================================

		' insert new VelvotroID element
		x = xmlDoc.createElement("VelvotroID")

		' attach a "velvotro_db_info" node
		xnChild = xmlDoc.createNode(1, "Velvotro_DB_Info", "")

		' Velvotro datasource (for file and name source id services)
		If strServerName = "" Then

			' create a "AccessFileName element 
			xChild = xmlDoc.createNode(1, "AccessFileName", "")
			' Reached only when strServerName is empty. Only AccessFileName is written, and
			' ServerName and DBName are left out. In the other branch strAccessFileName is
			' ignored.
			xChild.nodeTypedValue = strAccessFileName
			xnChild.appendChild(xChild)

		Else

			' create a "servername" node
			xChild = xmlDoc.createNode(1, "ServerName", "")

			' resolve the "(local)" server name to the name of this machine
			If UCase(strServerName) = "(LOCAL)" Then
				' "(local)" is matched regardless of case and replaced by this machine's name from
				' GetComputerName.
				NameOfLocalMachine(sComputerName)
				strServerName = sComputerName
			End If

			xChild.nodeTypedValue = strServerName
			xnChild.appendChild(xChild)


			' create an "DBName" node
			xChild = xmlDoc.createNode(1, "DBName", "")
			xChild.nodeTypedValue = strDBName
			xnChild.appendChild(xChild)

		End If

		xChild = Nothing

		' attach as child node to "VelvotroID" element
		x.appendChild(xnChild)

		' attach a "Velvotro_Project_GUID" node
		xnChild = xmlDoc.createNode(1, "Velvotro_Project_GUID", "")
		xnChild.nodeTypedValue = strProjectGUID

		' attach as child node to "VelvotroID" element
		x.appendChild(xnChild)

		' attach a "Velvotro_Project_Name" node
		xnChild = xmlDoc.createNode(1, "Velvotro_Project_Name", "")
		xnChild.nodeTypedValue = strProjectName

		' attach as child node to "VelvotroID" element
		x.appendChild(xnChild)

		' attach a "Velvotro_Entity_GUID" node
		xnChild = xmlDoc.createNode(1, "Velvotro_Entity_GUID", "")
		xnChild.nodeTypedValue = strEntityGUID

		' attach as child node to "VelvotroID" element
		x.appendChild(xnChild)


		' add "FriendlyName" node (if one exists)
		If Not IsNothing(strFriendlyName) Then

			' strFriendlyName defaults to "", which is not Nothing. So a FriendlyName element is
			' always written, and it is empty when no name is given.
			xnChild = xmlDoc.createNode(1, "FriendlyName", "")
			xnChild.nodeTypedValue = strFriendlyName

			' attach as child node to "VelvotroID" element
			x.appendChild(xnChild)

		End If

		' set element "submitted" attributes to date created
		' attach "submitted" node
		xnChild = xmlDoc.createNode(2, "Submitted", "")

		' set the data of the "submitted" node to current date
		sTimeStamp = W3CDateTime()
		' The same timestamp is passed on to UpdateVelvotroTimestamp, so Submitted and
		' LastProcessedByVelvotro carry identical values.
		xnChild.nodeTypedValue = sTimeStamp

		' attach as attribute to "VelvotroID" element
		x.attributes.setNamedItem(xnChild)

		' Insert the new node to the part definition element.
		oNode.appendChild(x)

		'==========================================================================
		' update the date of last update to Velvotro
		'
		' assume that error trapping is not required at this lower level of
		' coding (i.e. the user can be asked to try again).
		' Errors should be dealt with at the highest level in the call stack.
		'==========================================================================

		UpdateVelvotroTimestamp(xmlDoc, sTimeStamp)


		' Save the updated document.
		xnChild = Nothing
		' The file is written while the lock is still held. Releasing it first would let the other
		' thread load the content before this change.
		oNode = Nothing
		xmlDoc.save(strXMLfilePath)
		InsertVelvotroID = True

		'==========================================================================
		' clear the mutex
		'==========================================================================
		MUTEX_Exit(strXMLfilePath, 0)

		xmlDoc = Nothing

	End Function
	' _________________________________________________________________________________
	'
	' NAME:				DeleteVelvotroID
	'
	' SYNOPSIS:			Public Function DeleteVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String) As Boolean
	'				
	' DESCRIPTION:		Deletes a specific instance of velvotro ref data amongst the 
	'					node list of the same instance details.
	'
	' ARGUMENTS:		strXMLfilePath			- 	path of the xml file
	'					strExtID				-	string reference for a child element
	' _________________________________________________________________________________
	Public Function DeleteVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String) As Boolean

		Dim xmlDoc As New MSXML2.DOMDocument
		Dim xmlNode As MSXML2.IXMLDOMNode

		Dim sTimeStamp As String

		xmlDoc.async = False

		' An empty path returns before any flag file is made, and the result is False.
		If strXMLfilePath = "" Then Exit Function

		'==========================================================================
		' wait for the mutex to be released before the file is loaded into memory
		'==========================================================================
		MUTEX_Enter(strXMLfilePath, 0)

		xmlDoc.load(strXMLfilePath)

		' Get the velvotro ref data node.
		xmlNode = xmlDoc.selectNodes("//BuildingPartDefinition[ExtID=" & Chr(34) & strExtID & Chr(34) & "]" & "/VelvotroID").item(0)

		' Only the first VelvotroID under the first matching part is removed. When there is none,
		' the file is neither changed nor saved, and the timestamp keeps its old value.
		If Not xmlNode Is Nothing Then

			' Remove the velvotro ref data node.	
			xmlDoc.selectNodes("//BuildingPartDefinition[ExtID=" & Chr(34) & strExtID & Chr(34) & "]").item(0).removeChild(xmlNode)

			' update date of last update to Velvotro
			sTimeStamp = W3CDateTime()

			' update the date of last update to Velvotro
			UpdateVelvotroTimestamp(xmlDoc, sTimeStamp)

			' Save the updated document.
			xmlDoc.save(strXMLfilePath)
			DeleteVelvotroID = True

		End If

		'==========================================================================
		' clear the mutex
		'==========================================================================
		MUTEX_Exit(strXMLfilePath, 0)


		'==========================================================================
		' Clean up references
		'==========================================================================

		xmlNode = Nothing
		xmlDoc = Nothing

	End Function

	' _________________________________________________________________________________
	'
	' NAME:				ExistsExtID
	'
	' SYNOPSIS:			Public Function ExistsExtID(ByVal strXMLfilePath As String, ByVal strExtID As String) As Boolean
	'
	' DESCRIPTION:		The purpose is to check whether Velvotro's ExtID has occurrences
	'					in the Exchange Block document.  
	'
	' ARGUMENTS:        strXMLfilePath	- path of the xml file
	'					strExtID		- string reference for a child element
	' _________________________________________________________________________________

	Public Function ExistsExtID(ByVal strXMLfilePath As String, ByVal strExtID As String) As Boolean

		Dim xmlDoc As New MSXML2.DOMDocument
		Dim xmlNode As MSXML2.IXMLDOMNode

		xmlDoc.async = False

		'==========================================================================
		' wait for the mutex to be released before the file is loaded into memory
		'==========================================================================
		MUTEX_Enter(strXMLfilePath, 0)

		' When no part matches strExtID, xmlNode is Nothing. The check below then raises an error
		' and leaves the flag file in place.
		xmlDoc.load(strXMLfilePath)

		' Get the specific part definition block for key occurrences node.

		xmlNode = xmlDoc.selectNodes("//BuildingPartDefinition[ExtID=" & Chr(34) & strExtID & Chr(34) & "]").item(0)

		' check if there are any occurrence elements under the ExtID
		If xmlNode.selectNodes("Occurrences/Occurrence").length = 0 Then
			' Only Occurrence elements inside an Occurrences child directly below the part are
			' counted.
			ExistsExtID = False
		Else
			ExistsExtID = True
		End If

		'==========================================================================
		' clear the mutex
		'==========================================================================
		MUTEX_Exit(strXMLfilePath, 0)

		xmlNode = Nothing
		xmlDoc = Nothing

	End Function

	' _________________________________________________________________________________
	'
	' NAME:				GetVelvotroID
	'
	' SYNOPSIS:			Public Function GetVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String) As String
	'
	' DESCRIPTION:		The purpose is to retrieve Velvotro's entity GUID for an ExtID
	'					from the Exchange Block document.  
	'
	' ARGUMENTS:        strXMLfilePath			- path of the xml file
	'					strExtID				- string reference for a child element
	' _________________________________________________________________________________
	Public Function GetVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String) As String

		Dim xmlDoc As New MSXML2.DOMDocument
		Dim xmlNode As MSXML2.IXMLDOMNode

		xmlDoc.async = False

		'==========================================================================
		' wait for the mutex to be released before the file is loaded into memory
		'==========================================================================
		MUTEX_Enter(strXMLfilePath, 0)

		xmlDoc.load(strXMLfilePath)

		' Get the specific part definition block for key occurrences node.

		xmlNode = xmlDoc.selectNodes("//BuildingPartDefinition[ExtID=" & Chr(34) & strExtID & Chr(34) & "]").item(0)

		' check if there is a VelvotroID element under the ExtID
		If xmlNode.selectNodes("VelvotroID").length = 0 Then
			' A part without a VelvotroID yields "", the same result as an empty entity GUID.
			GetVelvotroID = ""
		Else
			' With several VelvotroID elements, the GUID of the first one is returned. A
			' VelvotroID without a Velvotro_Entity_GUID child makes item(0) Nothing and raises an
			' error.
			GetVelvotroID = CType(xmlNode.selectNodes("VelvotroID/Velvotro_Entity_GUID").item(0).nodeTypedValue, String)
		End If

		'==========================================================================
		' clear the mutex
		'==========================================================================
		MUTEX_Exit(strXMLfilePath, 0)

		xmlNode = Nothing
		xmlDoc = Nothing

	End Function


	' _________________________________________________________________________________
	'
	' NAME:				W3CDateTime
	'
	' SYNOPSIS:			Private Function W3CDateTime() As String
	'
	' DESCRIPTION:		Creates a string representation of the current date and
	'					time in the form "CCYY-MM-DDThh:mm:ss".
	' RETURNS:			The current date and time as "CCYY-MM-DDThh:mm:ss".
	'
	' REMARKS:			Uses a fixed notation for the format of date time information
	'					found in the definitions for the Information 
	'					Communication/External that passes between Velvotro and BIM.
	' _________________________________________________________________________________

	Private Function W3CDateTime() As String

		Dim udtDate As Object
		Dim udtTime As Object

		' Both values are local time with no zone offset. In this Format pattern "hh" is the
		' 24-hour hour and the "mm" after it means minutes, while in "yyyy-mm-dd" "mm" is the
		' month. The joined result has the form CCYY-MM-DDThh:mm:ss.
		udtTime = Support.Format(TimeOfDay, "hh:mm:ss")
		udtDate = Support.Format(Today, "yyyy-mm-dd")
		W3CDateTime = udtDate & "T" & udtTime

	End Function

	' _________________________________________________________________________________
	'
	' NAME:				UpdateVelvotroTimestamp
	'
	' SYNOPSIS:			Private Sub UpdateVelvotroTimestamp(ByRef xmlDoc As MSXML2.DOMDocument, [ByVal sDateTime As String])
	'
	' DESCRIPTION:		Resets the Velvotro time stamp which is an extended property 
	'					of the inter component exchange "exchange block"
	'
	' ARGUMENTS:        xmlDoc		- DOMDocument (By Ref)
	'					sDateTime	- Optional.  string reference for time chosen.
	' _________________________________________________________________________________
	Private Sub UpdateVelvotroTimestamp(ByRef xmlDoc As MSXML2.DOMDocument, Optional ByVal sDateTime As String = "")

		Dim oDateNode As MSXML2.IXMLDOMNode

		'==========================================================================
		' use the current date and time if none was given
		'==========================================================================
		If sDateTime = "" Then

			' An empty sDateTime, which is also the default, means the current time.
			sDateTime = W3CDateTime()

		End If

		'==========================================================================
		' update the date of last update to Velvotro
		'==========================================================================
		oDateNode = xmlDoc.createNode(2, "LastProcessedByVelvotro", "")

		' The old attribute is removed and the new one is set on the Exchange_Block root. The
		' document ends up with a single LastProcessedByVelvotro holding sDateTime. A document
		' whose root is not Exchange_Block raises an error here.
		oDateNode.nodeTypedValue = sDateTime

		' remove the old date
		xmlDoc.selectSingleNode("Exchange_Block").attributes.removeNamedItem("LastProcessedByVelvotro")

		' set the modified date
		xmlDoc.selectSingleNode("Exchange_Block").attributes.setNamedItem(oDateNode)

	End Sub

	' _________________________________________________________________________________
	'
	' NAME:				InterestedFileName
	'
	' SYNOPSIS:			Private Function InterestedFileName(strXMLfilePath, nThreadNo) As String
	'						
	' ARGUMENTS:        strXMLfilePath	- string reference for reference data
	'					nThreadNo		- Thread Number
	'	
	' RETURNS:			string name of "interested" file
	' _________________________________________________________________________________
	Private Function InterestedFileName(ByVal strXMLfilePath As String, _
										ByVal nThreadNo As Short) As String

		' The last three characters of the path are replaced by the thread number, so "block.xml"
		' with thread 0 gives "block.0". This relies on a three-letter extension. A path shorter
		' than three characters makes Left raise an error.
		InterestedFileName = Left(strXMLfilePath, Len(strXMLfilePath) - 3) & CInt(nThreadNo)

	End Function
	' _________________________________________________________________________________
	'
	' NAME:				TurnFileName
	'
	' SYNOPSIS:			Private Function TurnFileName(strXMLfilePath) As String
	'		
	' ARGUMENTS:        strXMLfilePath	- string reference for reference data					
	'
	' RETURNS:			string name of "turn" file
	' _________________________________________________________________________________
	Private Function TurnFileName(ByVal strXMLfilePath As String) As String

		' Same rule as InterestedFileName: "block.xml" gives "block.turn". Both threads share this
		' one turn file for each XML path.
		TurnFileName = Left(strXMLfilePath, Len(strXMLfilePath) - 3) & "turn"

	End Function
	' _________________________________________________________________________________
	'
	' NAME:				Interested (strXMLfilePath, nThreadNo, nInterested) As Boolean
	'		
	' DESCRIPTION:		Is-Interested flag is set to prevent more than one access to 
	'					XML file in turn.
	'					It creates the interested file at beginning of XML access
	'					and deletes it at end of XML access.
	'
	' ARGUMENTS:        strXMLfilePath	- string reference for xml file
	'					nThreadNo		- Thread Number
	'					nInterested		- Optional. Check(-1)/Create(1)/Delete(other) Interested file
	'
	' RETURNS:			If Interested(strXMLfilePath, nThreadNo, -1), return whether the Interested file exists
	'					Otherwise returns False
	' _________________________________________________________________________________
	Private Function Interested(ByVal strXMLfilePath As String, _
								ByVal nThreadNo As Short, _
								Optional ByVal nInterested As Short = 0) As Boolean

		' nInterested selects the action. -1 tests for the flag file, 1 creates it, and any other
		' value, including the default 0, deletes it. Only the -1 case sets the result; the other
		' cases return False.
		Select Case nInterested
			Case -1
				If IO.File.Exists(InterestedFileName(strXMLfilePath, CShort(nThreadNo))) Then
					Interested = True
				Else
					Interested = False
				End If
			Case 1
				' Close releases the handle at once, so the file is only a marker that the other
				' thread or MUTEX_Exit can delete. Create empties an existing file rather than
				' failing.
				IO.File.Create(InterestedFileName(strXMLfilePath, CShort(nThreadNo))).Close()
			Case Else
				'Delete file
				IO.File.Delete(InterestedFileName(strXMLfilePath, CShort(nThreadNo)))
		End Select

	End Function
	' _________________________________________________________________________________
	'
	' NAME:				DeleteInterested (strXMLfilePath, nThreadNo) As Boolean
	'		
	' DESCRIPTION:		Is Interested flag is deleted to finish of XML access if necessary.
	'
	' ARGUMENTS:        strXMLfilePath	- string reference for xml file
	'					nThreadNo		- Thread Number
	'
	' RETURNS:			return result of delete Interested file
	' _________________________________________________________________________________
	Private Function DeleteInterested(ByVal strXMLfilePath As String, _
										ByVal nThreadNo As Short) As Boolean

		If IO.File.Exists(InterestedFileName(strXMLfilePath, CShort(nThreadNo))) Then
			IO.File.Delete(InterestedFileName(strXMLfilePath, CShort(nThreadNo)))
			DeleteInterested = True
		Else
			DeleteInterested = False
		End If

	End Function
	' _________________________________________________________________________________
	'
	' NAME:				Turn - Get or Set Turn file for XML access
	'
	' SYNOPSIS:         Turn(strFile, nThreadNo, False) 
	'						set Turn file with the thread number.
	'						Anyone can overwrite it if necessary.
	'					Turn(strFile, nThreadNo, True)
	'						tells whether the Turn file holds this thread number.
	'
	' DESCRIPTION:		very basic semaphore scheme. Grabs turn for next read, and waits
	'					if for write.
	'
	' ARGUMENTS:        strXMLfilePath	- string reference for xml file
	'					nThreadNo		- Thread Number
	'					bGetResult		- get (True) or set (False) the turn
	'
	' RETURNS:			If Turn (strXMLfilePath, nThreadNo, True) Then
	'					return result to know if it is which one accessed.
	' _________________________________________________________________________________
	Private Function Turn(ByVal strXMLfilePath As String, _
						  ByVal nThreadNo As Short, _
						  ByVal bGetResult As Boolean) As Boolean

		' Turn and Interested together form a two-party lock made of flag files. MUTEX_Enter
		' creates this thread's interested flag and writes its own number into the shared turn
		' file. It then waits while the turn file still holds its number and the other thread's
		' flag exists. So when both want the file, the thread that wrote the turn file last waits
		' and the other goes ahead. The wait has no timeout. Each pass sleeps 100 ms and calls
		' DoEvents, so window messages are still handled while waiting.
		Dim nResult As Short

		If Not bGetResult Then
			' Only the write branch has a handler. A failure to write the turn file is dropped,
			' the function returns False, and MUTEX_Enter goes on into its wait loop. Errors in
			' the read branch, such as a missing turn file, reach the caller.
			On Error GoTo ErrHandler

			' set the turn with the number of this thread
			Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(TurnFileName(strXMLfilePath), System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Read))
			' FileMode.Create truncates the turn file, so it only ever holds the number of the
			' last writer, e.g. "0".
			sw.Write(CStr(nThreadNo))
			sw.Close()

		Else
			Dim sr As System.IO.StreamReader = New System.IO.StreamReader(System.IO.File.Open(TurnFileName(strXMLfilePath), System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))

			If Not sr.EndOfStream Then

				' Only the first character is compared, so the scheme works with single-digit
				' thread numbers. A turn file starting with a non-digit makes CShort raise an
				' error.
				nResult = CShort(sr.ReadLine.Substring(0, 1))
				If nResult = nThreadNo Then
					Turn = True
				Else
					Turn = False
				End If
			Else
				Turn = False  ' the turn file is empty
			End If
			sr.Close()
		End If
		Exit Function

ErrHandler:
		On Error GoTo 0
	End Function

	' _________________________________________________________________________________
	'
	' NAME:				MUTEX_Enter
	'
	' DESCRIPTION:		Ported from Delphi code using multiple threads, not processes.
	'					Various files can be opened by thread 0 on partner export and 1 on velvotro export.
	' _________________________________________________________________________________
	Private Function MUTEX_Enter(ByVal strXMLfilePath As String, _
									ByVal nThreadNo As Short) As Object

		' create the interested flag
		Interested(strXMLfilePath, CShort(nThreadNo), 1)

		' create the turn flag for this thread
		' this is only as good as the NT disk flush
		Turn(strXMLfilePath, CShort(nThreadNo), False)

		' Wait while the other thread is interested in the file.
		' This is busy wait but ok as lock will be held very short time.
		Do While Turn(strXMLfilePath, CShort(nThreadNo), True) And Interested(strXMLfilePath, CShort(Other(CShort(nThreadNo))), -1)
			' release execution so that the other thread have a chance to
			' complete it's update of the file
			Sleep(100)

			' yield the thread to let the file be available for the other threads
			System.Windows.Forms.Application.DoEvents()
		Loop

	End Function

	' _________________________________________________________________________________
	'
	' NAME:				MUTEX_Exit
	'
	' DESCRIPTION:		To Finish the XML File access.
	' _________________________________________________________________________________
	Private Function MUTEX_Exit(ByVal strXMLfilePath As String, _
								ByVal nThreadNo As Short) As Object

		' Clear Interested status
		Interested(strXMLfilePath, nThreadNo, 0)
		' Only the interested flag is removed. The turn file stays on disk until the next
		' MUTEX_Enter overwrites it. File.Delete raises no error when the flag is already gone.
		Exit Function

	End Function

#Region "Friend Methods"
	' _________________________________________________________________________________
	'
	' NAME:				Other Thread
	'
	' DESCRIPTION:		Simply choose opposite thread number.
	' _________________________________________________________________________________
	Private Function Other(ByVal nThreadNo As Short) As Short

		' Maps 0 to 1 and 1 to 0. Every call in this class passes 0, so the flag it waits on is
		' always the thread 1 file, e.g. "block.1".
		Other = 1 - nThreadNo

	End Function


	' _________________________________________________________________________________
	'
	' NAME:				MUTEX_Clear
	'
	' DESCRIPTION:		Clear the mutex for the specified thread
	' _________________________________________________________________________________
	Public Function MUTEX_Clear(ByVal strXMLfilePath As String, _
								ByVal nThreadNo As Short) As Boolean

		' Returns True only when a flag file for nThreadNo existed and was deleted. A flag left
		' behind, for instance when an error escapes between MUTEX_Enter and MUTEX_Exit, keeps the
		' other thread waiting in MUTEX_Enter until it is removed here.
		MUTEX_Clear = DeleteInterested(strXMLfilePath, CShort(nThreadNo))

	End Function

#End Region

	' _________________________________________________________________________________
	'
	' NAME:				ValidXMLFile
	'
	' SYNOPSIS:			Public Function ValidXMLFile(ByVal strXMLfilePath) As Boolean 
	'
	' DESCRIPTION:		Check to see if the XML file uses the data exchange schema.
	'
	' ARGUMENTS:		strXMLfilePath				- 	path of the xml file
	' _________________________________________________________________________________

	Public Function ValidXMLFile(ByVal strXMLfilePath As String) As Boolean

		Dim xmlDoc As New MSXML2.DOMDocument
		xmlDoc.async = False
		Dim strschemaLocation As String

		' wait for the mutex to be released before the file is loaded into memory
		MUTEX_Enter(strXMLfilePath, 0)

		' The same lock is taken even though the file is only read, so this also waits while the
		' other thread holds the file.
		xmlDoc.load(strXMLfilePath)

		' A missing root or attribute leaves strschemaLocation as Nothing, which compares unequal
		' below, so the file is reported as not valid. Only the attribute text is compared; the
		' content is not checked against any schema.
		If Not xmlDoc.selectSingleNode("Exchange_Block") Is Nothing Then

			If Not xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("schemaLocation") Is Nothing Then
				strschemaLocation = CType(xmlDoc.selectSingleNode("Exchange_Block").attributes.getNamedItem("schemaLocation").nodeTypedValue, String)
			End If

		End If

		' clear the mutex
		MUTEX_Exit(strXMLfilePath, 0)

		' Validate the file uses the data exchange schema.
		If strschemaLocation = "http://www.velvotro.com DataExchange.xsd" Then
			ValidXMLFile = True
		Else
			ValidXMLFile = False
		End If

		' Clean up references
		xmlDoc = Nothing

	End Function

#End Region

	Public Function NameOfLocalMachine(ByRef strMachineName As String) As Int32

		Dim nLen As Int32
		Dim nResult As Int32

		'==========================================================================
		' retrieve the name of the local machine
		'==========================================================================
		strMachineName = Space(16)
		' The buffer holds 16 characters: up to 15 for the NetBIOS name plus the terminating null.
		' On success the API sets nLen to the name length without the null, e.g. 8 for an
		' eight-letter name. Left then cuts off the space padding.
		nLen = Len(strMachineName)
		nResult = GetComputerName(strMachineName, nLen)
		If nResult <> 0 Then strMachineName = Left(strMachineName, nLen)

	End Function
	' _________________________________________________________________________________
	'
	' NAME:				WriteLog
	'
	' SYNOPSIS:			Public Sub WriteLog(ByRef sLogText, [bOverwrite]) 
	'
	' DESCRIPTION:		Writes the text into the log
	'
	' ARGUMENTS:		sLogText	- the text to log
	'					bOverwrite	- Optional.
	' _________________________________________________________________________________

	Public Sub WriteLog(ByRef sLogText As String, Optional ByRef bOverwrite As Boolean = False)

		LogCallback.DefaultInstance.Log(sLogText, Enums.enmLogGroup.KERNEL)

	End Sub

	' _________________________________________________________________________________
	'
	' NAME:				GetTempPath
	'
	' SYNOPSIS:			Public Function GetTempPath() As String
	'
	' DESCRIPTION:		Gets the standard windows temporary path
	'
	' ARGUMENTS:        None
	'
	' RETURNS:			String containing path of temporary directory or "\" if
	'					the call failed
	' _________________________________________________________________________________
	Public Function GetTempPath() As String

		Dim sPath As String

		Dim lBufferLngth As Int16

		Dim sBuffer As String
		Dim lCount As Int32

		' The first call with a zero length only asks for the size. GetTempPathA then returns the
		' length needed including the terminating null.
		sPath = ""		' by default not found
		lCount = 0		' the length of the buffer string

		' get the length of the path
		lBufferLngth = GetTempPathA(lCount, sPath)
		' create the buffer of the required length
		sBuffer = Space(lBufferLngth)
		' retrieve the temporary path
		GetTempPathA(lBufferLngth, sBuffer)

		' The buffer's last character is the null terminator, so it is dropped. A path of 8
		' characters needs a 9-character buffer, and 8 characters are kept.
		sBuffer = Left(sBuffer, lBufferLngth - 1)
		' The backslash check leaves exactly one trailing separator. An empty result falls back to
		' "\".
		If Len(sBuffer) > 0 Then

			' make sure the path ends with a backslash character
			' return the String
			If Right(sBuffer, 1) = "\" Then

				GetTempPath = sBuffer

			Else

				GetTempPath = sBuffer & "\"

			End If

		Else

			GetTempPath = "\"

		End If

	End Function

	Public Delegate Sub mLogEventEventHandler(ByVal message As String)

End Class

Public Interface IRegistryServices
	Function SaveOption(ByVal strApplication As String, _
						ByVal strProperty As String, _
						ByVal vValue As Object, _
						Optional ByRef fUserSetting As Boolean = True, _
						Optional ByRef strExtraLeaf As String = "\Settings", _
						Optional ByRef fIsNumeric As Boolean = False) As Boolean
	Function ReadOption(ByVal strApplication As String, _
						ByVal strProperty As String, _
						Optional ByRef fUserSetting As Boolean = True, _
						Optional ByRef strExtraLeaf As String = "\Settings", _
						Optional ByVal vDefault As Object = Nothing) As Object

End Interface
