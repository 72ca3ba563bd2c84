''' <summary>
''' The walks over a database's projects and over the chapters of a work, document or building
''' part; Default*Iterator and NotConnectedDBIterator implement them.
''' </summary>
Public Interface DatabaseIterator
    Sub Iterate(ByVal visitor As DatabaseVisitor, ByVal database As Database)
End Interface

Public Interface WorkIterator
    Sub Iterate(ByVal visitor As DocumentVisitor, ByVal work As Work)
End Interface

Public Interface DocumentIterator
    Sub Iterate(ByVal visitor As DocumentVisitor, ByVal document As Document)
End Interface

Public Interface BuildingpartIterator
    Sub Iterate(ByVal visitor As DocumentVisitor, ByVal buildingpart As BuildingPart)
End Interface

''' <summary>
''' Resource numbers of registry texts: GetString("str" &amp; value).
''' </summary>
Public Enum enmRegistryNodes
    CON_NODE_DEFAULTDBNAME = 182
End Enum
