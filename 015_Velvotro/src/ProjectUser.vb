' Wraps a database user account and adds a project-level security level on top of it, exposed to
' COM through a ProgId. One of the two Friend initializers must run before most members are read,
' because they read through the wrapped user held in m.DatabaseUser. x_InitAsNew picks a starting
' level from the wrapped user's own level and marks the record new and dirty, while x_Init loads a
' known level as clean. The public properties report the project level, whereas the private IUser
' implementations mostly forward to the wrapped user.
Imports System.Runtime.InteropServices
<ProgId("ProjectUser_NET.ProjectUser")> Public Class ProjectUser
    Implements IUser

    Private Structure udtProjectUser
        Dim DatabaseUser As IUser
        Dim SecurityLevel As KernelData.Enums.enmAccessCredentials
        Dim IsDirty As Boolean
        Dim IsNew As Boolean
    End Structure

    Dim m As udtProjectUser

    Friend Sub x_InitAsNew(ByVal refUser As IUser)
        ' The wrapped user's level caps the starting project level: 2 gives ProjectAdministrator,
        ' 1 gives ProjectLeader, and any other value, 0 included, starts at ReadOnly.
        Select Case refUser.SecurityLevel
            Case 2
                '//Projekt administrator kan kun adm. kontoen
                m.SecurityLevel = KernelData.Enums.enmAccessCredentials.ProjectAdministrator
            Case 1
                '//Bruger kan maksimum oprette Projektlederkonti
                m.SecurityLevel = KernelData.Enums.enmAccessCredentials.ProjectLeader
            Case Else
                '//Administrator (istk0) kan vælge mellem alle... men laveste valg default
                m.SecurityLevel = KernelData.Enums.enmAccessCredentials.ReadOnly
        End Select
        m.DatabaseUser = refUser
        m.IsDirty = True
        m.IsNew = True
    End Sub

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = m.IsNew
        End Get
    End Property

    Public ReadOnly Property SecurityLevelName() As String
        Get
            ' Only four levels map to Danish display names; any other level falls through the
            ' Select and the property returns Nothing.
            Select Case m.SecurityLevel
                Case KernelData.Enums.enmAccessCredentials.ReadOnly 'Gæst
                    SecurityLevelName = "Gæst"
                Case KernelData.Enums.enmAccessCredentials.ProjectAdministrator 'Projekt administrator
                    SecurityLevelName = "Projekt administrator"
                Case KernelData.Enums.enmAccessCredentials.User 'Begrænset bruger
                    SecurityLevelName = "Begrænset bruger"
                Case KernelData.Enums.enmAccessCredentials.ProjectLeader 'Bruger
                    SecurityLevelName = "Bruger"
            End Select
        End Get
    End Property

    Public ReadOnly Property UserGUID() As String
        Get
            UserGUID = m.DatabaseUser.UserGUID
        End Get
    End Property

    Public Property SecurityLevel() As KernelData.Enums.enmAccessCredentials
        Get
            SecurityLevel = m.SecurityLevel
        End Get
        Set(ByVal Value As KernelData.Enums.enmAccessCredentials)
            '#### Specialbrugeren kan ikke miste sine rettigheder. I hvert fald ikke mens han er logget på ####
            If Value <> m.SecurityLevel Then
                ' A change is dropped silently in three cases: the value equals the current level,
                ' the wrapped user's logon matches the database's logon ignoring case, or the
                ' value is below 1 or above 5. For example, setting 3 on a member whose logon is
                ' the current logon leaves both the level and IsDirty untouched.
                If UCase$(m.DatabaseUser.DataBase.UserLogon) <> UCase$(m.DatabaseUser.UserLogon) Then
                    If (Value < 1 Or Value > 5) Then Exit Property
                    m.SecurityLevel = Value
                    m.IsDirty = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            ' A new record counts as dirty even when IsDirty itself is False, because the two
            ' flags are combined with Or.
            IsDirty = m.IsDirty Or m.IsNew
        End Get
    End Property

    Public ReadOnly Property Key() As String
        Get
            Key = m.DatabaseUser.Key
        End Get
    End Property

    Public ReadOnly Property UserLogon() As String
        Get
            UserLogon = m.DatabaseUser.UserLogon
        End Get
    End Property

    Public ReadOnly Property UserFullname() As String
        Get
            UserFullname = m.DatabaseUser.Fullname
        End Get
    End Property

    Private ReadOnly Property CanDelete() As Boolean Implements IUser.CanDelete
        Get
            Return Me.m.DatabaseUser.CanDelete
        End Get
    End Property

    Private ReadOnly Property DataBase() As Database Implements IUser.DataBase
        Get
            Return Me.m.DatabaseUser.DataBase
        End Get
    End Property

    Private Property Deleted() As Boolean Implements IUser.Deleted
        Get
            Return Me.m.DatabaseUser.Deleted
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Private Property Fullname() As String Implements IUser.Fullname
        Get
            Return Me.m.DatabaseUser.Fullname
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Private ReadOnly Property IsNew1() As Boolean Implements IUser.IsNew
        Get
            Return Me.m.DatabaseUser.IsNew
        End Get
    End Property

    Private ReadOnly Property Key1() As String Implements IUser.Key
        Get
            Return Me.m.DatabaseUser.Key
        End Get
    End Property

    Private Property Password() As String Implements IUser.Password
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ''' <summary>
    ''' Unlike the public SecurityLevel, the IUser view reports the wrapped database user's level,
    ''' not the project level held in m.
    ''' </summary>
    Private ReadOnly Property SecurityLevel1() As Integer Implements IUser.SecurityLevel
        Get
            Return Me.m.DatabaseUser.SecurityLevel
        End Get
    End Property

    Private ReadOnly Property SecurityLevelName1() As String Implements IUser.SecurityLevelName
        Get
            Return Me.m.DatabaseUser.SecurityLevelName
        End Get
    End Property

    Private Property Selected() As Boolean Implements IUser.Selected
        Get
            Return Me.m.DatabaseUser.Selected
        End Get
        Set(ByVal Value As Boolean)
            ' This is the one IUser setter here that forwards its value, so the selection state is
            ' stored on the wrapped user.
            Me.m.DatabaseUser.Selected = Value
        End Set
    End Property

    Private ReadOnly Property UserGUID1() As String Implements IUser.UserGUID
        Get
            Return Me.m.DatabaseUser.UserGUID
        End Get
    End Property

    Private Property UserLogon1() As String Implements IUser.UserLogon
        Get
            Return Me.m.DatabaseUser.UserLogon
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Private Property UserStamp() As String Implements IUser.UserStamp
        Get
            Return Me.m.DatabaseUser.UserStamp
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ''' <summary>
    ''' Loads an existing membership with a known project level and marks it clean and not new, so
    ''' IsDirty reads False until SecurityLevel is changed.
    ''' </summary>
    Friend Sub x_Init(ByVal refUser As IUser, ByVal initSecurityLevel As KernelData.Enums.enmAccessCredentials)
        m.DatabaseUser = refUser
        m.SecurityLevel = initSecurityLevel
        m.IsDirty = False
        m.IsNew = False
    End Sub

    Private Function CanSave() As Boolean Implements IUser.CanSave
        '//Medarbejderlisten holder databasebrugeren
        Return Me.m.DatabaseUser.CanSave
    End Function

    Private Sub ChangeSecurityLevel(ByVal NewVal As Integer) Implements IUser.ChangeSecurityLevel
        '//Medarbejderlisten holder databasebrugeren
        Me.m.DatabaseUser.ChangeSecurityLevel(NewVal)
    End Sub

    Private Function Remove(Optional ByRef DeleteReferences As Boolean = False) As Boolean Implements IUser.Remove
        Return False
    End Function

    Private Function Save(Optional ByVal NewPassword As String = "") As Boolean Implements IUser.Save
        Return False
    End Function
End Class
