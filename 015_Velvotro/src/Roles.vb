''' <summary>
''' Keeps one Links collection per role key in a growable array, where a Nothing collection marks a
''' role whose links are not loaded yet. AddChildRole registers roles, AddLink and DeleteLink file
''' links, and the initialization properties report or fill in unloaded roles. Each lookup compares
''' keys case-insensitively with UCase and scans the array.
''' </summary>
<System.Runtime.InteropServices.ProgId("Roles_NET.Roles")> Public Class Roles

#Region "Private code..."

  ''' <summary>
  ''' An empty Links counts as initialized, and only Nothing counts as unloaded.
  ''' </summary>
  Private Structure udtRoleInfo
    Dim RoleKey As String
    Dim Links_Renamed As Links
  End Structure

  ''' <summary>
  ''' Slot 0 exists before any role is added. mRoleCount, not the array bound, tells how many slots
  ''' hold real roles.
  ''' </summary>
  Private mRoles() As udtRoleInfo
  Private mRoleCount As Integer
  Private mEventManager As EventManager
#End Region

#Region "Public code..."

  Public Sub FixSortOrders()
    Dim lngIndex As Integer

    For lngIndex = LBound(mRoles) To UBound(mRoles)
      If Not mRoles(lngIndex).Links_Renamed Is Nothing Then
        mRoles(lngIndex).Links_Renamed.x_FixSortOrder()
      End If
    Next lngIndex

  End Sub

  ''' <summary>
  ''' Keys stay registered, but every role reverts to unloaded.
  ''' </summary>
  Public Sub Reset_Renamed()
    Dim lngIndex As Integer

    For lngIndex = LBound(mRoles) To UBound(mRoles)
      If Not mRoles(lngIndex).Links_Renamed Is Nothing Then
        mRoles(lngIndex).Links_Renamed.Reset_Renamed()
        mRoles(lngIndex).Links_Renamed = Nothing
      End If
    Next lngIndex
  End Sub

  ''' <summary>
  ''' Builds a new Links on each read from all loaded roles, in array order.
  ''' </summary>
  Public ReadOnly Property AllLinks() As Links
    Get
      Dim objRoles As New Links(mEventManager)
      Dim temp_ylink As Link
      Dim lngIndex As Integer
      Dim temp_ylinks As Links

      For lngIndex = LBound(mRoles) To UBound(mRoles)
        If Not mRoles(lngIndex).Links_Renamed Is Nothing Then
          temp_ylinks = mRoles(lngIndex).Links_Renamed

          For Each temp_ylink In temp_ylinks
            objRoles.x_Add(temp_ylink, "")
          Next temp_ylink
        End If
      Next lngIndex

      AllLinks = objRoles
    End Get
  End Property

  ''' <summary>
  ''' Reading returns False for an unknown key or an unloaded role. Assigning gives a known,
  ''' unloaded role an empty Links whatever the value, and ignores unknown keys.
  ''' </summary>
  Default Public Property RoleInitialized(ByVal strRoleKey As String) As Boolean
    Get
      Dim lngIndex As Integer

      For lngIndex = LBound(mRoles) To UBound(mRoles)
        If UCase(mRoles(lngIndex).RoleKey) = UCase(strRoleKey) Then
          RoleInitialized = Not (mRoles(lngIndex).Links_Renamed Is Nothing)
          Exit For
        End If
      Next lngIndex
    End Get
    Set(ByVal Value As Boolean)
      Dim lngIndex As Integer

      For lngIndex = LBound(mRoles) To UBound(mRoles)
        If UCase(mRoles(lngIndex).RoleKey) = UCase(strRoleKey) Then
          If mRoles(lngIndex).Links_Renamed Is Nothing Then
            mRoles(lngIndex).Links_Renamed = New Links(mEventManager)
          End If
          Exit For
        End If
      Next lngIndex
    End Set
  End Property

  Public ReadOnly Property UninitializedRoles() As String
    Get
      Dim lngIndex As Integer
      Dim strRoles As String

      For lngIndex = LBound(mRoles) To mRoleCount - 1
        If mRoles(lngIndex).Links_Renamed Is Nothing Then
          strRoles = strRoles & ",'" & mRoles(lngIndex).RoleKey & "'"
        End If
      Next lngIndex

      If Len(strRoles) > 0 Then
        ' Example: if A and C are unloaded and B is loaded, the string is ",'A','C'", and dropping
        ' the leading comma gives "'A','C'".
        strRoles = Mid(strRoles, 2)
      End If

      UninitializedRoles = strRoles
    End Get
  End Property

  Public Property FullyInitialized() As Boolean
    Get
      'hvis der ikke er nogle roller overhovedet, er vi altid initialiseret
      If Me.RoleCount = 0 Then
        ' With no roles there is nothing left to initialize.
        FullyInitialized = True
      Else
        FullyInitialized = (Len(Me.UninitializedRoles) = 0)
      End If
    End Get
    Set(ByVal Value As Boolean)
      Dim lngIndex As Integer

      ' Ensure all roles, that is not initialized, is
      ' initialized with empty links.
      If (Value) Then
        ' Assigning True gives each unloaded role an empty Links. Assigning False changes nothing.
        For lngIndex = LBound(mRoles) To UBound(mRoles)
          If mRoles(lngIndex).Links_Renamed Is Nothing Then
            mRoles(lngIndex).Links_Renamed = New Links(mEventManager)
          End If
        Next lngIndex
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing both for an unknown key and for an unloaded role.
  ''' </summary>
  Public ReadOnly Property Roles_Renamed(ByVal strRoleKey As String) As Links
    Get
      Dim lngIndex As Integer

      For lngIndex = LBound(mRoles) To UBound(mRoles)
        If UCase(mRoles(lngIndex).RoleKey) = UCase(strRoleKey) Then
          Roles_Renamed = mRoles(lngIndex).Links_Renamed
          Exit For
        End If
      Next lngIndex
    End Get
  End Property

  Public ReadOnly Property RoleCount() As Integer
    Get
      RoleCount = mRoleCount
    End Get
  End Property

  ''' <summary>
  ''' AddChildRole runs first, so the loop finds the role. The link is added with an empty key.
  ''' </summary>
  Public Sub AddLink(ByVal refLink As Link)
    Dim lngIndex As Integer

    AddChildRole((refLink.RoleType))

    For lngIndex = LBound(mRoles) To UBound(mRoles)
      If UCase(mRoles(lngIndex).RoleKey) = UCase(refLink.RoleType) Then
        With mRoles(lngIndex)
          If .Links_Renamed Is Nothing Then
            .Links_Renamed = New Links(mEventManager)
          End If

          .Links_Renamed.x_Add(refLink, "")
          RoleInitialized(refLink.RoleType) = True
        End With
        Exit Sub
      End If
    Next lngIndex
    System.Diagnostics.Debugger.Break()

  End Sub

  Public Sub DeleteLink(ByVal refLink As Link)
    Dim lngIndex As Integer

    For lngIndex = LBound(mRoles) To UBound(mRoles)
      If UCase(mRoles(lngIndex).RoleKey) = UCase(refLink.RoleType) Then
        With mRoles(lngIndex)
          ' Deleting from an unloaded role first gives it an empty Links, so the role becomes
          ' initialized even though nothing was removed.
          If .Links_Renamed Is Nothing Then
            .Links_Renamed = New Links(mEventManager)
          End If

          .Links_Renamed.x_Remove((refLink.Key))
        End With
        Exit Sub
      End If
    Next lngIndex
    ' For an unknown role, the call breaks into the debugger only when one is attached, and
    ' otherwise returns without effect.
    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()

  End Sub

  Public Sub AddChildRole(ByVal strRoleKey As String)
    If Not RoleExists((strRoleKey)) Then
      mRoleCount = mRoleCount + 1
      ' Example: with no roles, adding 'X' sets mRoleCount to 1 and ReDims to bound 0, reusing the
      ' pre-allocated slot 0. Adding 'Y' then grows the array to bound 1, and Preserve keeps 'X'.
      ReDim Preserve mRoles(mRoleCount - 1)

      With mRoles(mRoleCount - 1)
        .RoleKey = strRoleKey
        .Links_Renamed = Nothing
      End With
    End If
  End Sub

  ''' <summary>
  ''' Returns False when no key matches.
  ''' </summary>
  Public Function RoleExists(ByVal strRoleKey As String) As Boolean
    Dim lngIndex As Integer

    For lngIndex = LBound(mRoles) To UBound(mRoles)
      If UCase(mRoles(lngIndex).RoleKey) = UCase(strRoleKey) Then
        RoleExists = True
        Exit For
      End If
    Next lngIndex
  End Function

#End Region

#Region " Class_Initialize_Renamed "

  Private Sub Class_Initialize_Renamed()
    ' Allocates slot 0 up front, so the LBound/UBound loops always have an array to scan.
    ReDim mRoles(0)
    mRoleCount = 0
  End Sub

  'UPGRADE_NOTE: Class_Initialize was upgraded to Class_Initialize_Renamed.
  Public Sub New(ByVal eventManager As EventManager)
    MyBase.New()
    mEventManager = eventManager
    Class_Initialize_Renamed()
  End Sub

#End Region

End Class
