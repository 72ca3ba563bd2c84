' Specialises Project into a folder entity (ET_FOLDER) and adds a transaction scope that shares
' one database connection with a Location. Folder changes which actions are allowed, redraws the
' folder on the desktop after each save or delete, and names new root entities created inside it.
' Project data such as ProjectUser is read from the project that owns the inner entity.
Option Explicit On 

Imports System.Runtime.InteropServices
Imports NodeLib
Imports KernelData

<ProgId("Document_NET.Folder")> _
Public Class Folder
    Inherits Project

    ''' <summary>
    ''' The redraw runs after the save, so the desktop shows the saved state; the save result is
    ''' returned unchanged.
    ''' </summary>
    Protected Overrides Function Entity_Save() As Boolean
        Entity_Save = mEntity.Save()
        mDesktop.RedrawItem_Renamed(mEntity.Folder, True, False, False, False, True, "")
    End Function

    ''' <summary>
    ''' A folder has no user of its own; the owning project's user is reported.
    ''' </summary>
    Public Overrides ReadOnly Property ProjectUser() As ProjectUser
        Get
            ProjectUser = mEntity.Project.ProjectUser
        End Get
    End Property

    Public ReadOnly Property ParentProject() As Project
        Get
            ParentProject = mEntity.Project()
        End Get
    End Property

    ''' <summary>
    ''' When a guarded case's condition fails, the return value is not assigned and stays at the
    ''' enum's default value.
    ''' </summary>
    Protected Overrides Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus
        Select Case dwActionCode
            Case NodeLib.Enums.enmActionCode.ACTION_CREATE_FILE
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_DISABLE
            Case NodeLib.Enums.enmActionCode.ACTION_SAVEAS
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_DISABLE
            Case NodeLib.Enums.enmActionCode.ACTION_VIEW_ACTIVE
                ' Uses And, so both sides are always evaluated; enabled only for a saved folder in
                ' a project with write access.
                If mEntity.Project.WriteAccess And Not Entity_IsNew Then INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case NodeLib.Enums.enmActionCode.ACTION_DELETE
                ' AndAlso stops at the first failing check, so the subfolder count and the active
                ' query are only evaluated for security level 4 on a saved folder. Delete needs
                ' the folder to be empty both ways.
                If ProjectUser.SecurityLevel = 4 AndAlso Not mEntity.IsNew AndAlso SubFolderEntities.Count = 0 AndAlso QueryObject(ActiveQuery).ResultEntities.Count = 0 Then INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case NodeLib.Enums.enmActionCode.ACTION_PRIVATE_ACCESS
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case NodeLib.Enums.enmActionCode.ACTION_CONTROL_OPTIONS
                If ProjectUser.SecurityLevel = 4 Then INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case NodeLib.Enums.enmActionCode.ACTION_CREATE_CONCRETE
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case Else
                INode_QueryFunctionality = mEntity.QueryFunctionality(dwActionCode)
        End Select
    End Function

    Protected Overrides Function Entity_Delete() As Object
        ' Delete happens first and the redraw comes after, through Entity_BaseEntity.Folder, with
        ' all the flags set.
        Call mEntity.Delete()
        ' Skall inte vara mEntity.Parent. Ritar om alla projekt enligt specifikation. Segment pga kan referera!
        mDesktop.RedrawItem_Renamed(Entity_BaseEntity.Folder, True, True, True, True, True, "")

    End Function

    ''' <summary>
    ''' The new entity starts with a placeholder name: the registry node name plus " (ny)". A child
    ''' folder is also tied to the ET_FOLDER registry node as its project type.
    ''' </summary>
    Public Overrides Function CreateRootEntity(ByVal EntityType As String) As IEntity
        CreateRootEntity = MACRO_CREATEENTITY(DataBase, Me, EntityType, mEventManager, False, Nothing, mDesktop, Nothing)
        With CreateRootEntity
            .Properties.Item("PROP_NAME").Value = .EntityType.RegistryNode.NodeName & " (ny)"
            If EntityType = "ET_FOLDER" Then .Properties.Item("PROP_PROJECTYPE").Value = .DataBase.RegistryNodes("ET_FOLDER")
        End With
    End Function

    ''' <summary>
    ''' Sets the folder entity type; here it is public and an override, and this class's constructor
    ''' does not call it itself.
    ''' </summary>
    Public Overrides Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.Init(True, "ET_FOLDER", "", False)
    End Sub

    ''' <summary>
    ''' Only passes the desktop and event manager to Project.
    ''' </summary>
    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)

    End Sub

End Class

' For Transaction Support
Public Class TransactionScope
    Inherits KernelData.TransactionScope

    ''' <summary>
    ''' The connection is opened for the "Velvotro" data source using the database GUID. It is given
    ''' to the base scope, and then the same connection is stored on the location, so the location's
    ''' work runs on the scope's connection. This assignment can only happen after MyBase.New, which
    ''' sets mConnection.
    ''' </summary>
    Public Sub New(ByVal refDatabase As Database, ByVal location As Location)
        MyBase.New(KernelData.modDataLayerFunctions.GetConnection("Velvotro", refDatabase.DatabaseGUID, "", "", "", False, "", "", -1, "", False))

        location.mConnection = mConnection
    End Sub
End Class
