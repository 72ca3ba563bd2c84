Imports System.Runtime.InteropServices

''' <summary>
''' Holds the selected item and derives from it which actions are enabled. A Boolean property that
''' is left unassigned returns False.
''' </summary>
<ProgId("GUI_NET.GUI")> _
Partial Public Class GUI

#Region "PROPERTIES"
    ''' <summary>
    ''' False unless an IEntity is selected. The status goes through CBool, so any nonzero button
    ''' status allows duplication.
    ''' </summary>
    Public ReadOnly Property CanDuplicate() As Boolean
        Get
            If Not CurrentItem Is Nothing AndAlso _
            TypeOf CurrentItem Is IEntity Then
                CanDuplicate = CBool(CurrentItem.QueryFunctionality(Enums.enmVelvotroFunctions.lfDuplicate))
            End If
        End Get
    End Property

    'PROPERTY CurrentLocation
    Public ReadOnly Property CurrentLocation() As Location
        Get
            'assign property
            If Not CurrentItem Is Nothing Then
                ' A selected Location is returned as it is. Otherwise the location of the entity's
                ' database is used, and the result is Nothing when no entity is selected.
                If TypeOf CurrentItem Is Location Then
                    CurrentLocation = CType(CurrentItem, Location)
                ElseIf Not CurrentDatabase Is Nothing Then
                    ' CurrentDatabase is derived from the selected entity, so this branch yields a
                    ' value only for an entity selection.
                    CurrentLocation = CType(CurrentDatabase, IEntity).Location
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EnableNewButton() As Boolean
        Get
            'check if function can be used
            If Not CurrentItem Is Nothing Then
                'capture all possibilities
                Select Case True
                    ' Select Case True takes the first case that is true, so Location is tested
                    ' before Database.
                    Case TypeOf CurrentItem Is Location
                        'assign function
                        EnableNewButton = Not CurrentLocation.IsRemote
                    Case TypeOf CurrentItem Is Database
                        'assign function
                        If CurrentDatabase.Connected Then
                            ' Any user security level above zero allows New on a connected
                            ' database.
                            EnableNewButton = CurrentDatabase.UserSecurityLevel > 0
                        Else
                            EnableNewButton = False
                        End If
                    ' Enabled only when a project user exists with more than read access. If there
                    ' is no project or no project user, the result stays False.
                    Case Else
                        'project exists and it's an ok project
                        If Not CurrentProject Is Nothing Then
                            'more access to database required
                            If Not CurrentProject.ProjectUser Is Nothing Then
                                'assign function
                                EnableNewButton = Not (CurrentProject.ProjectUser.SecurityLevel = KernelData.Enums.enmAccessCredentials.acRead)

                            End If
                        End If

                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' Needs only a selected database. Its connection state is not checked.
    ''' </summary>
    Public ReadOnly Property CanConnect() As Boolean
        Get
            'is it possible to connect to the database

            CanConnect = (Not CurrentDatabase Is Nothing)

        End Get
    End Property

    Public ReadOnly Property Connected() As Boolean
        Get
            'is the database connected
            'Verify if there is an active CurrentDatabase
            If Not CurrentDatabase Is Nothing Then
                'Return the status
                Connected = CurrentDatabase.Connected
            End If
        End Get
    End Property

    ''' <summary>
    ''' With a database selected, the view needs a connection and a selection that is not an
    ''' Entities collection. Without a database, only a Desktop can be viewed.
    ''' </summary>
    Public ReadOnly Property CanView() As Boolean
        Get
            'is something open that can be viewed
            'Check whether there is an active current database
            If Not CurrentDatabase Is Nothing Then
                'Return status for databases
                CanView = CurrentDatabase.Connected And (Not TypeOf CurrentItem Is Entities)
            Else
                'Check to see whether the CurrentItem is a Desktop
                If Not CurrentItem Is Nothing Then
                    'Return status for desktop
                    CanView = TypeOf CurrentItem Is Desktop
                End If
            End If

        End Get
    End Property

    Public ReadOnly Property CanCopy() As Boolean
        'is something currently selected that can be copied
        Get
            If Not mEntity Is Nothing Then
                ' Databases and projects cannot be copied. Every other selected entity can be
                ' copied.
                Select Case TypeOf mEntity Is Database Or TypeOf mEntity Is Project
                    Case True
                        'assign function
                        CanCopy = False
                    Case Else
                        CanCopy = True
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' The AndAlso order matters: Desktop and WriteAccess are read only after the entity and the
    ''' project are known to exist.
    ''' </summary>
    Public ReadOnly Property CanPaste() As Boolean
        'is there data in the clipboard that can be pasted
        Get
            'is there currently an entity
            If Not mEntity Is Nothing AndAlso _
                Not CurrentProject Is Nothing AndAlso _
                CurrentProject.WriteAccess AndAlso _
                Not mEntity.Desktop.ClipboardData.IsEmpty Then
                CanPaste = True
            End If
        End Get
    End Property

    Public ReadOnly Property Entity() As IEntity
        'assign property
        Get
            ' A link whose child entity is Nothing counts as deleted. The getter then clears the
            ' stored entity, so CurrentDatabase and CurrentProject also return Nothing afterwards.
            If Not mEntity Is Nothing AndAlso _
            TypeOf mEntity Is Link Then
                Dim oLink As Link = CType(mEntity, Link)
                If oLink.ChildEntity Is Nothing Then
                    'it's a deleted object
                    mEntity = Nothing
                End If
            End If

            Entity = mEntity
        End Get

    End Property

    Public Property CurrentItem() As NodeLib.INode
        Get
            'assign property
            CurrentItem = m.CurrentItem
        End Get
        Set(ByVal Value As NodeLib.INode)

            'populate property
            m.CurrentItem = Value

            ' Clearing the selection resets every reference and marks both the database and the
            ' project as changed.
            If Value Is Nothing Then
                'initialize variables
                m.CurrentDatabase = Nothing
                m.CurrentItem = Nothing
                m.CurrentProject = Nothing
                mEntity = Nothing
                m.DatabaseChanged = True
                m.ProjectChanged = True
                m.NewEnabled = False

            Else
                'take the first node of a collection of nodes
                If TypeOf Value Is NodeLib.INodes Then
                    ' A collection is replaced by its first item, Item(1). The collection is not
                    ' checked for being empty.
                    Dim oNodes As NodeLib.INodes = CType(Value, NodeLib.INodes)
                    Value = oNodes.Item(1)
                End If

                'determine whether new current item is different database
                m.DatabaseChanged = p_DatabaseChanged(Value)
                m.ProjectChanged = p_ProjectChanged(Value)

                'populate variables
                Select Case True
                    ' An entity supplies its own database and project.
                    Case TypeOf Value Is IEntity

                        'populate references to 
                        mEntity = CType(Value, IEntity)
                        m.CurrentDatabase = mEntity.DataBase
                        m.CurrentProject = mEntity.Project

                    Case Else
                        'clear all references
                        mEntity = Nothing

                        'determine if item is unitary
                        If TypeOf Value Is Location Then
                            'set value of new enabled button
                            Dim objLocation As Location = CType(Value, Location)
                            m.NewEnabled = Len(objLocation.Address) = 0
                        Else
                            m.NewEnabled = False
                        End If

                        m.CurrentDatabase = Nothing
                        m.CurrentProject = Nothing
                        m.DatabaseConnected = False

                End Select

            End If
        End Set
    End Property

    ''' <summary>
    ''' Read from the selected entity each time it is asked for. Returns Nothing when no entity is
    ''' selected.
    ''' </summary>
    Public ReadOnly Property CurrentDatabase() As Database
        Get
            If Not mEntity Is Nothing Then
                CurrentDatabase = mEntity.DataBase
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read from the selected entity each time it is asked for. Returns Nothing when no entity is
    ''' selected.
    ''' </summary>
    Public ReadOnly Property CurrentProject() As Project
        Get
            If Not mEntity Is Nothing Then
                CurrentProject = mEntity.Project
            End If
        End Get
    End Property

    Public ReadOnly Property CanDelete() As Boolean
        Get
            'check if anything is selected
            If Not Me.Entity Is Nothing Then
                ' Reading Entity above may clear a deleted link, so these type tests see that
                ' result. Databases are never deletable here.
                Select Case True
                    Case TypeOf mEntity Is Database 'dbase cannot be deleted in this way
                        CanDelete = False
                    Case TypeOf mEntity Is Project
                        'assign function
                        CanDelete = CBool(modVelvotroMACROS.MACRO_INODE(CType(mEntity, NodeLib.INode)).QueryFunctionality(Enums.enmVelvotroFunctions.lfDelete))
                    ' Unlike the project case, this requires exactly bsEnabled, not just any
                    ' nonzero status.
                    Case Else
                        Dim oGUI As NodeLib.INode
                        oGUI = Me.Entity
                        'assign function
                        CanDelete = (oGUI.QueryFunctionality(Enums.enmVelvotroFunctions.lfDelete) = _
                            NodeLib.Enums.enmButtonStatus.bsEnabled)

                End Select
            Else
                CanDelete = False
            End If
        End Get
    End Property

    Public ReadOnly Property CanPrint() As Boolean
        Get
            If Not mEntity Is Nothing Then
                ' Printing needs a selected entity, and the current item must not be an Entities
                ' collection, a project or a database.
                CanPrint = CBool(Not TypeOf CurrentItem Is Entities AndAlso Not TypeOf CurrentItem Is Project AndAlso Not TypeOf CurrentItem Is Database)
            End If
        End Get
    End Property

    Public ReadOnly Property CanImport() As Boolean
        Get
            'the project's write access should be granted
            If Not CurrentProject Is Nothing AndAlso _
                CurrentProject.WriteAccess Then
                CanImport = True
            End If
        End Get
    End Property

    Public ReadOnly Property ShowSaveButton() As Boolean
        Get
            ShowSaveButton = True

            'verify if entity is a link
            Dim oLink As Link
            ' The Save button is shown for everything except links.
            If Not Entity Is Nothing AndAlso TypeOf Entity Is Link Then
                oLink = CType(Entity, Link)
                ShowSaveButton = False

            End If

        End Get
    End Property

    Public ReadOnly Property CanChange() As Boolean
        Get
            'must be able to change to activate save button
            If Not Entity Is Nothing Then
                ' Only a dirty entity can be saved. A database also needs a connection and full
                ' control.
                If Entity.IsDirty Then
                    Dim oNode As NodeLib.INode
                    Select Case True
                        Case TypeOf mEntity Is Database
                            CanChange = CBool(CurrentDatabase.Connected And (CurrentDatabase.UserSecurityLevel = KernelData.Enums.enmAccessCredentials.acFullControl))
                        ' In VB, = binds tighter than Or, so this reads as (project super access)
                        ' Or (database full control).
                        Case TypeOf mEntity Is Project
                            'write access is ok
                            CanChange = (Not CurrentProject.ProjectUser Is Nothing AndAlso CurrentProject.ProjectUser.SecurityLevel = _
                                KernelData.Enums.enmAccessCredentials.acSuperAccess) Or _
                                    CurrentDatabase.UserSecurityLevel = KernelData.Enums.enmAccessCredentials.acFullControl
                        Case Else
                            oNode = CType(Entity, NodeLib.INode)
                            CanChange = (oNode.QueryFunctionality(Enums.enmVelvotroFunctions.lfSave) = NodeLib.Enums.enmButtonStatus.bsEnabled)
                    End Select
                End If
            End If
        End Get
    End Property


#End Region

#Region "data"

    '*******************************************************************
    'mEntity holds a reference to the entity owning
    'the object
    Private mEntity As IEntity
#End Region

#Region "Helper methods"

    Private Function p_DatabaseChanged(ByVal NewItem As NodeLib.INode)
        '**************************************************************************************
        'Code Comments
        '   Should depend on the Selected Item in General
        '   1. CurrentDatabase nothing and new item is in database
        '**************************************************************************************
        'condition:
        Select Case True
            ' An Entity item is flagged as a database change whenever no database was current.
            Case TypeOf NewItem Is Entity
                Dim oEntity As IEntity = CType(NewItem, IEntity)
                If m.CurrentDatabase Is Nothing Then
                    'set variable to true
                    m.DatabaseChanged = True
                Else
                    'otherwise variable is set when current database is set
                    m.DatabaseChanged = Not oEntity.DataBase Is m.CurrentDatabase
                End If

            ' An item that is not an entity counts as a change only when a database was current.
            Case Not m.CurrentDatabase Is Nothing
                'set variable to true
                m.DatabaseChanged = True
            Case Else
                'otherwise
                m.DatabaseChanged = False

        End Select

        Return m.DatabaseChanged
    End Function

    Private Function p_ProjectChanged(ByVal NewItem As NodeLib.INode)
        ' Applies the same rule as p_DatabaseChanged, but to the current project.
        If TypeOf NewItem Is Entity Then
            If m.CurrentProject Is Nothing Then
                m.ProjectChanged = True
            Else
                m.ProjectChanged = Not CType(NewItem, IEntity).Project Is m.CurrentProject
            End If
        ElseIf Not m.CurrentProject Is Nothing Then
            m.ProjectChanged = True
        Else
            m.ProjectChanged = False
        End If

        Return m.ProjectChanged
    End Function


#End Region

End Class
