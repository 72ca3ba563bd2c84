Option Strict Off
Option Explicit On

'Represents a specific user and all attributes of this user.
Imports VB = Microsoft.VisualBasic
<System.Runtime.InteropServices.ProgId("User_NET.User")> Partial Public Class User
    Implements IUser

    'The levels SecurityLevel holds, as SecurityLevelName names them.
    Public Enum enmSecurityLevel
        Guest = 0
        User = 1
        Admin = 2
    End Enum

#Region "Usercontrols"
    Public Property Selected() As Boolean Implements IUser.Selected
        Get
            Selected = m.Selected
        End Get
        Set(ByVal Value As Boolean)
            m.Selected = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------------------------
    Public ReadOnly Property DataBase() As Database Implements IUser.DataBase
        Get
            DataBase = m.DataBase_Renamed
        End Get
    End Property

    Public ReadOnly Property IsNew() As Boolean Implements IUser.IsNew
        Get
            IsNew = m.IsNew
        End Get
    End Property

    '--------------------------------------------------------------------------------------------------
    Public Property UserLogon() As String Implements IUser.UserLogon
        Get
            UserLogon = m.UserLogon
        End Get
        Set(ByVal Value As String)
            ' The logon can only be changed while the user is new. After x_Init or Save, the
            ' setter silently ignores the value.
            If IsNew Then m.UserLogon = Trim(Value)
        End Set
    End Property
    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public ReadOnly Property Key() As String Implements IUser.Key
        Get
            ' Users are looked up in DataBase.Users by this logon (see Save and Remove).
            Key = UserLogon
        End Get
    End Property
    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public ReadOnly Property UserGUID() As String Implements IUser.UserGUID
        Get
            UserGUID = m.UserGUID
        End Get
    End Property
    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public Property Password() As String Implements IUser.Password
        Get
            Password = m.UserPassword
        End Get
        Set(ByVal Value As String)
            m.UserPassword = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------------------------
    Public Property Fullname() As String Implements IUser.Fullname
        Get
            Fullname = m.UserFullname
        End Get
        Set(ByVal Value As String)
            m.UserFullname = Value
        End Set
    End Property
    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public ReadOnly Property SecurityLevel() As Integer Implements IUser.SecurityLevel
        Get
            SecurityLevel = m.SecurityLevel
        End Get
    End Property
    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public ReadOnly Property SecurityLevelName() As String Implements IUser.SecurityLevelName
        Get
            ' Any level other than 1 or 2, including the default 0, shows as the last name.
            Select Case m.SecurityLevel
                '---------------------------------------------------
                Case enmSecurityLevel.Admin
                    SecurityLevelName = "Database administrator"
                Case enmSecurityLevel.User
                    SecurityLevelName = "Bruger" 'str102.
                Case Else
                    SecurityLevelName = "Gæst" 'str103.
            End Select
        End Get
    End Property

    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public ReadOnly Property CanDelete() As Boolean Implements IUser.CanDelete
        Get
            ' Case-insensitive comparison, so the logged-in user can never delete their own
            ' account.
            CanDelete = VB.UCase(DataBase.CurrentUser.UserLogon) <> VB.UCase(UserLogon)
        End Get
    End Property

    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public Property Deleted() As Boolean Implements IUser.Deleted
        Get
            Deleted = m.UserDeleted
        End Get
        Set(ByVal Value As Boolean)
            ' When CanDelete is False, the value is silently dropped.
            If CanDelete = True Then m.UserDeleted = Value
        End Set
    End Property
    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public Property UserStamp() As String Implements IUser.UserStamp
        Get
            UserStamp = m.UserGuarantyStamp

        End Get
        Set(ByVal Value As String)
            m.UserGuarantyStamp = Value
        End Set
    End Property
#End Region


    '--------------------------------------------------------------------------------------------------
    Friend Sub x_SetDatabase(ByVal refDatabase As Database, ByVal strUserName As String)
        'Sets the reference to the refDatabase database owing to this user.
        'Method type: PRIVATE

        'Sets reference to database


        m.DataBase_Renamed = refDatabase
        ' Unlike the UserLogon property, this sets the logon without trimming it and without
        ' checking IsNew.
        m.UserLogon = strUserName
    End Sub
    '--------------------------------------------------------------------------------------------------
    Friend Sub x_Init(ByVal refDatabase As Database, ByVal initUserGUID As String, ByVal initUserLogon As String, ByVal initUserPassword As String, ByVal initUserFullname As String, Optional ByVal initUserDeleted As Boolean = False, Optional ByVal initUserGuarantyStamp As String = "", Optional ByVal initSecurityLevel As Integer = 0)
        'Initializes the object for usage.
        'Method type: PRIVATE

        'Sets reference to database


        m.DataBase_Renamed = refDatabase

        m.UserGUID = initUserGUID
        m.UserLogon = initUserLogon
        m.UserPassword = initUserPassword
        m.UserFullname = initUserFullname
        m.UserDeleted = CBool(initUserDeleted)
        m.UserGuarantyStamp = initUserGuarantyStamp
        m.SecurityLevel = initSecurityLevel

        ' Marks the user as loaded, which makes UserLogon read-only from here on.
        m.IsNew = False
    End Sub

    Private Sub Class_Initialize_Renamed()
        '--------------------------------------------------------------------------------------------------
        'Initializes the user object.
        'Method type: PRIVATE
        '--------------------------------------------------------------------------------------------------
        ' Clear out values which could have been present.
        '---------------------------------------------------
        m.UserGUID = modVelvotroMACROS.MACRO_CREATEGUID()
        m.UserLogon = ""
        ' The default full name is the resource named "str170".
        m.UserFullname = My.Resources.ResourceManager.GetString("str" & CStr(170))
        m.UserPassword = "" 'No password.


        '---------------------------------------------------
        m.UserDeleted = False
        m.IsNew = True 'THIS INSTANCE HAS JUST BEEN MADE (NEW), NOT READ FROM FILE.
        m.UserGuarantyStamp = ""
        ' Level 0 maps to the last name in SecurityLevelName.
        m.SecurityLevel = 0 'Default to no privileges
        'New instance IsNew is True, since it has just been created.
        'and is not entered in database (no match found).
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    '--------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------
#Region "Commands"
    'Commands is used when hiddenDirect in an object must be manipulated.
    'This must be done through their commands, since others have no right
    'to such acts.
    Public Function CanSave() As Boolean Implements IUser.CanSave
        'Checks whether the user can be saved: an existing user always can,
        'a new user only when its logon is non-blank and not already in use.
        'Method type: PUBLIC

        If IsNew = False Then
            'If the user is not new, save is allowed.
            CanSave = True
        ElseIf VB.Len(m.UserLogon) > 0 Then
            'If user re-saves a user for the second time, he/she should not dublicate.
            Dim existingUser As IUser = DataBase.Users(m.UserLogon)
            'The current user is stored by the same ID as another
            'user's account ID already found in database.
            CanSave = existingUser Is Nothing
        End If

    End Function

    '--------------------------------------------------------------------------------------------------
    Public Function Remove(Optional ByRef DeleteReferences As Boolean = False) As Boolean Implements IUser.Remove
        CType(DataBase, IEntity).Location.RemoveUser(Me)

        DataBase.Users.x_Remove(Key)
    End Function

    '--------------------------------------------------------------------------------------------------
    Public Function Save(Optional ByVal NewPassword As String = "") As Boolean Implements IUser.Save
        'Tries to save an entry to the database. This sub possibly dublicates
        'an already existing object identifier in our database, but any trigger
        'can catch such a problem. Make sure that everyone can save
        'only when their identification is non-blank.

        If VB.Len(NewPassword) = 0 Then
            ' An empty NewPassword keeps the stored password, so Save can never set an empty
            ' password.
            NewPassword = m.UserPassword
        End If


        ' The user is stored first. If SaveUser throws, the password and IsNew stay unchanged and
        ' the user is not added to Users.
        CType(DataBase, IEntity).Location.SaveUser(Me, NewPassword)
        m.UserPassword = NewPassword
        ' From here on the logon is fixed, so the Users key stays valid.
        m.IsNew = False 'Current instance is no more new, since it is read from the file.
        ' The user is only added when no entry has this logon yet, so saving a user again does not
        ' duplicate it in Users.
        If DataBase.Users(Key) Is Nothing Then
            DataBase.Users.x_Add(Me)
        End If

        ' If this is the session's own logon (compared case-insensitively), the password, full
        ' name and stamp are copied to the database so the session stays in step. Security level
        ' is not copied.
        If VB.UCase(UserLogon) = VB.UCase(DataBase.UserLogon) Then
            'Save changes, since (this) is the actual logged in user...
            DataBase.UserPassword = m.UserPassword
            DataBase.UserFullname = m.UserFullname
            DataBase.UserStamp = m.UserGuarantyStamp
            'The user DAT IS CHANGING IN THIS SESSION:
        End If
    End Function
    '--------------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------
    Public Sub ChangeSecurityLevel(ByVal NewVal As Integer) Implements IUser.ChangeSecurityLevel
        ' The value is not checked. Anything other than 1 or 2 shows under the last name in
        ' SecurityLevelName.
        m.SecurityLevel = NewVal
    End Sub
#End Region


    '*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=
End Class
