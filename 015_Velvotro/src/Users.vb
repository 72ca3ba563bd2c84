' Keeps a keyed collection of user objects and, for a project, tracks which project users were
' added, changed or removed so the changes can be written back in one batch. x_SetProject must be
' called first. It links the project and starts the removed-user list; until then AddProjectUsers,
' WriteProjectUsersToDatabase and RemoveSelectedProjectUsers do nothing. Removed users wait in
' mDeletedUsers, so re-adding one restores the same object instead of building a new one. A write
' sends deletions, additions and updates together and then empties that list.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports KernelData.Enums

<ProgId("Users_NET.Users")> Partial Public Class Users
    Implements IEnumerable

    ''' <summary>
    ''' Backing store keyed by each user's Key, so x_Add fails if the same key is added twice.
    ''' </summary>
    Private mCol As Collection
    Private mIsDirty As Boolean
    Private mProject As Project
    ''' <summary>
    ''' Users removed from the project since the last write. It is created by x_SetProject and
    ''' replaced with an empty set after each write.
    ''' </summary>
    Private mDeletedUsers As Users

    ''' <summary>
    ''' For each user here, asks the destination database for a user with the same logon. The user
    ''' is initialised from this user's values only when the database reports it as new. Existing
    ''' logons are skipped, and only the newly created users are returned.
    ''' </summary>
    Public Function CopyUsers(ByVal refDest As Database) As Users

        Dim lRef As New Users
        Dim lNewUser As IUser
        Dim lUser As IUser
        For Each lUser In Me ' A user's password is copied with it
            lNewUser = refDest.GetUser(lUser.UserLogon)
            If lNewUser.IsNew Then
                DirectCast(lNewUser, User).x_Init(refDest, lNewUser.UserGUID, lUser.UserLogon, lUser.Password, lUser.Fullname, False, lUser.UserStamp, lUser.SecurityLevel)
                lRef.x_Add(lNewUser)
            End If
        Next

        Return lRef
    End Function

    ''' <summary>
    ''' Starts with an empty removed-user list, so removals pending from an earlier project are
    ''' dropped.
    ''' </summary>
    Friend Sub x_SetProject(ByVal refProject As Project) 'Hhm res als global i stället
        mProject = refProject
        mDeletedUsers = New Users
    End Sub

    Public Sub AddProjectUsers(ByVal refUsers As Users)

        Dim lUser As IUser
        Dim lNewUser As ProjectUser
        If Not (mProject Is Nothing) Then
            ' Clears the selection flag on every current project user before merging.
            For Each lUser In mProject.Users
                lUser.Selected = False
            Next
            For Each lUser In refUsers
                ' A user removed earlier but not yet written is restored as the same object, so
                ' the next write sends no deletion for it. Otherwise a new ProjectUser is built
                ' only when the key is absent, so keys already present are skipped.
                If mDeletedUsers(lUser.Key) IsNot Nothing Then
                    Me.x_Add(mDeletedUsers(lUser.Key))
                    mDeletedUsers.x_Remove(lUser.Key)
                ElseIf Me(lUser.Key) Is Nothing Then
                    lNewUser = New ProjectUser
                    lNewUser.x_InitAsNew(lUser)
                    x_Add(lNewUser)
                End If
            Next
        End If
    End Sub

    Public Sub WriteProjectUsersToDatabase()

        Dim lUser As IUser
        Dim lProjectUser As ProjectUser
        Dim lUsers As New ArrayList
        Dim lItem As KernelData.DatabaseServices.UserInformation
        If Not (mProject Is Nothing) Then
            'Delete any users that have been previously written to the database
            For Each lUser In mDeletedUsers
                ' Only users already stored need a delete. A user added and then removed before
                ' any write is simply dropped.
                If TypeOf lUser Is ProjectUser Then
                    If Not lUser.IsNew Then
                        lItem = New KernelData.DatabaseServices.UserInformation
                        lItem.mUserGuid = lUser.UserGUID
                        lItem.mUserState = KernelData.DatabaseServices.enmUserState.unknown
                        lUsers.Add(lItem)
                    End If
                End If
            Next


            For Each lUser In Me
                If TypeOf lUser Is ProjectUser Then
                    lProjectUser = lUser
                    ' Users that are neither new nor changed are left out. New users go as add and
                    ' the rest as update, both carrying their security level.
                    If lProjectUser.IsDirty Or lProjectUser.IsNew Then
                        lItem = New KernelData.DatabaseServices.UserInformation
                        lItem.mUserGuid = lUser.UserGUID
                        lItem.mUserSecurityLevel = lProjectUser.SecurityLevel
                        If lProjectUser.IsNew Then
                            lItem.mUserState = KernelData.DatabaseServices.enmUserState.add
                        Else
                            lItem.mUserState = KernelData.DatabaseServices.enmUserState.update
                        End If
                        lUsers.Add(lItem)
                    End If
                End If
            Next
            ' The database call is skipped when the batch is empty, but the removed-user list is
            ' still reset below.
            If lUsers.Count > 0 Then
                CType(mProject, IEntity).Location.SaveProjectUsers(mProject, lUsers)
            End If
            mDeletedUsers = New Users
        End If
    End Sub

    Public Sub RemoveSelectedProjectUsers()
        Dim lUser As IUser
        Dim lSelectedUsers As Users
        If Not (mProject Is Nothing) Then
            lSelectedUsers = mProject.Users.SelectedUsers
            For Each lUser In lSelectedUsers
                ' The logon of the database connection is compared case-insensitively with each
                ' key, so that user is never removed.
                If UCase(mProject.DataBase.UserLogon) <> UCase(lUser.Key) Then
                    ' Guards against a duplicate-key error if the same key was removed before.
                    If mDeletedUsers(lUser.Key) Is Nothing Then
                        mDeletedUsers.x_Add(lUser)
                    End If
                    ' Removes straight from mCol, not through x_Remove, so IsDirty is not set
                    ' here.
                    mCol.Remove(lUser.Key)
                End If
            Next
        End If
    End Sub

    Default Public ReadOnly Property item(ByVal vKey As Object) As IUser
        Get
            ' Errors from a missing key or a failed cast are swallowed, so the property returns
            ' Nothing instead of throwing.
            On Error Resume Next

            item = CType(mCol.Item(vKey), IUser)
        End Get
    End Property


    Public ReadOnly Property GUIDItem(ByVal strGUID As String) As IUser
        Get
            Dim lUser As IUser
            For Each lUser In Me
                ' Linear search that returns the first match, or Nothing when no user has that
                ' GUID.
                If lUser.UserGUID = strGUID Then
                    GUIDItem = lUser
                    Exit For
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Reads as the shared level when all project users agree, and as -1 when they differ or there
    ''' are none. For example, reader, reader, administrator gives -1.
    ''' </summary>
    Public Property SecurityLevel() As enmAccessCredentials
        Get
            Dim lVal As Integer = -1
            Dim lUser As IUser
            Dim lProjectUser As ProjectUser
            ' With exactly one item, position 1 is read directly; if that item is not a
            ' ProjectUser, the result stays -1.
            If Me.Count = 1 Then
                lUser = Me(1)
                If TypeOf lUser Is ProjectUser Then
                    lProjectUser = lUser
                    lVal = lProjectUser.SecurityLevel
                End If
            Else
                For Each lUser In Me
                    If TypeOf lUser Is ProjectUser Then
                        lProjectUser = lUser
                        If lVal = -1 Then
                            lVal = lProjectUser.SecurityLevel
                        ElseIf lVal <> lProjectUser.SecurityLevel Then
                            lVal = -1
                            Exit For
                        End If
                    End If
                Next
            End If
            Return lVal
        End Get
        Set(ByVal Value As enmAccessCredentials)
            Dim lUser As IUser
            Dim lProjectUser As ProjectUser
            ' Values outside the reader to administrator range are ignored without an error.
            If Value >= enmAccessCredentials.reader And Value <= enmAccessCredentials.administrator Then
                For Each lUser In Me
                    If TypeOf lUser Is ProjectUser Then
                        lProjectUser = lUser
                        lProjectUser.SecurityLevel = Value
                    End If
                Next
            End If
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            count = mCol.Count()
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Packs each changed project user into a three-slot array: slot 0 is unused, slot 1 holds the
    ''' GUID and slot 2 the security level. Returns DBNull when no project user is changed.
    ''' </summary>
    Friend ReadOnly Property BuildArray() As Object

        Get
            Dim lProjectUser As ProjectUser
            Dim lUser As IUser
            Dim lDirtyUserData() As Object
            Dim lUserData(2) As Object
            Dim lDirtyUserIdx As Integer
            For Each lUser In Me
                If TypeOf lUser Is ProjectUser Then
                    lProjectUser = lUser
                    If lProjectUser.IsDirty Then
                        lDirtyUserIdx += 1
                        ' The outer array is also filled from index 1. For example, two changed
                        ' users give indices 0 to 2 with 0 left empty.
                        ReDim Preserve lDirtyUserData(lDirtyUserIdx)
                        lUserData(1) = lProjectUser.UserGUID
                        lUserData(2) = lProjectUser.SecurityLevel

                        ' The shared buffer is cloned so each entry keeps its own values. Without
                        ' the clone, every entry would refer to the last user's data.
                        lDirtyUserData(lDirtyUserIdx) = lUserData.Clone
                    End If
                End If
            Next
            If lDirtyUserIdx = 0 Then
                BuildArray = System.DBNull.Value
            Else
                BuildArray = lDirtyUserData.Clone
            End If
        End Get

    End Property

    Public Function SelectedUsers() As Users
        Dim lUser As IUser
        Dim lRefUsers As New Users
        For Each lUser In Me
            If lUser.Selected Then
                ' The result holds these same user objects, not copies.
                lRefUsers.x_Add(lUser)
            End If
        Next
        SelectedUsers = lRefUsers

    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        GetEnumerator = mCol.GetEnumerator

    End Function

    Friend Sub x_Add(ByVal refUser As IUser)

        ' Collection.Add raises an error if the key is already present.
        mCol.Add(refUser, refUser.Key)
        mIsDirty = True

    End Sub

    Friend Sub x_Remove(ByRef vKey As Object)
        mCol.Remove(vKey)
        mIsDirty = True

    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    Friend Sub x_IsDirty(ByVal NewVal As Boolean)
        mIsDirty = NewVal
    End Sub

    Public Function FilterAway(ByRef refExcludeUsers As Users) As Users

        Dim lCurrentUser As IUser
        Dim lFilteredUsers As New Users
        For Each lCurrentUser In Me
            ' Membership is tested by key through the indexer, which returns Nothing for absent
            ' keys.
            If refExcludeUsers(lCurrentUser.Key) Is Nothing Then
                lFilteredUsers.x_Add(lCurrentUser)
            End If
        Next
        FilterAway = lFilteredUsers
    End Function

End Class
