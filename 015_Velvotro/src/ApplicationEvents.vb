''' <summary>
''' Holds plain message objects: an application version made of major, minor and revision numbers
''' with a flag saying whether project import is allowed, and two wrappers that carry the Database a
''' registration or deletion concerns. Every value is set once in a constructor and is then only
''' read through read-only properties.
''' </summary>
Public Class ApplicationVersion
    Private mMajor As Integer
    Private mMinor As Integer
    Private mRevision As Integer
    Private mAllowProjectImport As Boolean

    Public Sub New(ByVal major As Integer, ByVal minor As Integer, ByVal revision As Integer, ByVal allowProjectImport As Boolean)
        Me.mMajor = major
        Me.mMinor = minor
        Me.mRevision = revision
        Me.mAllowProjectImport = allowProjectImport
    End Sub
    Public ReadOnly Property AllowProjectImport() As Boolean
        Get
            AllowProjectImport = mAllowProjectImport
        End Get
    End Property
    Public ReadOnly Property Major() As Integer
        Get
            Major = mMajor
        End Get
    End Property

    Public ReadOnly Property Minor() As Integer
        Get
            Minor = mMinor
        End Get
    End Property

    Public ReadOnly Property Revision() As Integer
        Get
            Revision = mRevision
        End Get
    End Property

End Class
''' <summary>
''' Wraps the database a registration concerns, kept exactly as it was passed in.
''' </summary>
Public Class DatabaseRegistered

    Public Sub New(ByVal db As Database)
        Me.db = db
    End Sub
    Public ReadOnly Property Database() As Database
        Get
            Database = db
        End Get
    End Property
    Private db As Database
End Class
''' <summary>
''' Same shape as DatabaseRegistered; only the type tells a deletion from a registration.
''' </summary>
Public Class DatabaseDeleted

    Public Sub New(ByVal db As Database)
        Me.db = db
    End Sub
    Public ReadOnly Property Database() As Database
        Get
            Database = db
        End Get
    End Property
    Private db As Database
End Class
