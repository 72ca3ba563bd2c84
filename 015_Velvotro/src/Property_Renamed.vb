' Holds one tagged value that belongs to an entity, a project or a database, and keeps it within
' the rules of its field type. x_Init binds the tag code and owners, and PropertyType is looked up
' from the database on every access, so the database reference must be set before most members
' work. Values come in through the Value setter, record loading or copying from another property,
' and each path passes through x_SetValue, which normalises the input and reports whether it
' changed. A change through the setter marks the property dirty and notifies the owning entity.
' DBValue, x_PropertyData and x_GetCompareVariantArray turn the stored value back into record
' arrays for storage and comparison.
Imports System.Text
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports NodeLib
Imports Utility
Imports Velvotro.modVelvotroMACROS

<System.Runtime.InteropServices.ProgId("Property_Renamed_NET.Property_Renamed")> Public Class Property_Renamed
    
#Region "ATTRIBUTES"
    
    Private Structure udtProperty
        Dim PropertyTagCode As String
        Dim Entity_Renamed As Entity  'Reference to entity - for callback when propertyvalue changes
        Dim Project_Renamed As Project 'Reference to project
        Dim DataBase_Renamed As Database
        ''' <summary>
        ''' DBNull means empty for scalar and blob types. Nothing means no node for object types, or
        ''' a stored blob that has not been read yet.
        ''' </summary>
        Dim Value As Object
        Dim IsDirty As Boolean
        Dim IsNew As Boolean
        ''' <summary>
        ''' Key of the compare-type registry node, or empty when none is set.
        ''' </summary>
        Dim CompareType As String
    End Structure
    Private m As udtProperty

#End Region

#Region "PRIVATE INTERNAL"
    
    ''' <summary>
    ''' Only a reference-type value is dropped; boxed value types such as numbers and dates are
    ''' kept.
    ''' </summary>
    Friend Sub x_Reset()
        If IsReference(m.Value) Then m.Value = Nothing
        m.Entity_Renamed = Nothing
        m.Project_Renamed = Nothing
        m.DataBase_Renamed = Nothing
    End Sub
    
    ''' <summary>
    ''' Owners are taken by priority: an entity supplies its database and its folder as project;
    ''' otherwise a project supplies its database; otherwise the database stands alone. A
    ''' non-Nothing vValue is stored as clean.
    ''' </summary>
    Friend Sub x_Init(ByVal strPropertyTagCode As String, Optional ByRef vValue As Object = Nothing, Optional ByVal refEntity As IEntity = Nothing, Optional ByVal refProject As Project = Nothing, Optional ByVal refDatabase As Database = Nothing, Optional ByVal refCompareType As String = "")
        m.PropertyTagCode = strPropertyTagCode
        If Not IsNothing(vValue) Then
            m.Value = vValue
            m.IsDirty = False
        End If

        If Not refEntity Is Nothing Then
            m.Entity_Renamed = refEntity
            m.DataBase_Renamed = refEntity.DataBase
            m.Project_Renamed = refEntity.Folder
        ElseIf Not refProject Is Nothing Then
            m.Project_Renamed = refProject
            m.DataBase_Renamed = refProject.DataBase
        ElseIf Not refDatabase Is Nothing Then
            m.DataBase_Renamed = refDatabase
        End If
        
        ' An object property holds Nothing when it has no node; other types keep DBNull.
        If Me.IsObject AndAlso (Not IsReference(m.Value) Or IsDBNull(m.Value)) Then
            m.Value = Nothing
        End If

        ' Defaults apply only to properties owned by an entity, and only after the database is
        ' set, because PropertyType needs it.
        If Not m.Entity_Renamed Is Nothing Then
            p_SetDefaultValue()
        End If
    End Sub

    ''' <summary>
    ''' Assigns through the public Value, so a default that differs from the current value goes
    ''' through x_SetValue, marks the property dirty and notifies the entity. Angle-bracket
    ''' placeholders become the current user's full name or today's date as day-month-year, and
    ''' &lt;ENTITYNAME&gt; sets nothing. Any other default text is a registry node key.
    ''' </summary>
    Private Sub p_SetDefaultValue()
        Dim strValue As String
        ' Appending an empty string turns a null default into "".
        strValue = PropertyType.DefaultValue & ""

        If Len(strValue) > 0 Then
            If InStr(strValue, "<", CompareMethod.Binary) Then
                Select Case PropertyType.DefaultValue
                    Case "<ENTITYNAME>"
                    Case "<CURRENTUSERNAME>"
                        Value = m.DataBase_Renamed.CurrentUser().Fullname
                    Case "<CURRENTDATE>"
                        Value = VB6.Format(Now, "DD-MM-YYYY")
                End Select
            Else
                ' Example: a default of "SFB" is looked up as "NULLREF" when that node exists, and
                ' otherwise as "SFB2".
                If strValue = "SFB" Then
                    If DataBase.RegistryNodes.Item("NULLREF") Is Nothing Then
                        strValue = "SFB2"
                    Else
                        strValue = "NULLREF"
                    End If
                End If

                Value = DataBase.RegistryNodes(strValue)
            End If
        End If

        If IsDBNull(m.Value) And Me.IsObject Then
        End If
    End Sub
#End Region

#Region "PUBLIC PROPERTIES"
    ''' <summary>
    ''' Audit fields for creation and change are never persisted, and name, description and revision
    ''' date always are. Blobs persist only when dirty, so unchanged blob data is not written again.
    ''' Other properties persist when not empty.
    ''' </summary>
    Public ReadOnly Property Persistable() As Boolean
        Get
            Select Case Me.PropertyType.Key
                Case "PROP_CREATEDBY", "PROP_CREATEDDATE", "PROP_CHANGEDBY", "PROP_CHANGEDDATE"
                    Return False
                Case "PROP_NAME", "PROP_DESCRIPTION", "PROP_REVISIONDATE"
                    Return True
                Case Else
                    If Me.IsBlob Then
                        Return Me.IsDirty
                    Else
                        Return Not Me.IsEmpty
                    End If
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Reading ValueText goes through Value, so for a blob not yet read this triggers a read from
    ''' the entity's location.
    ''' </summary>
    Public ReadOnly Property BlobExists() As Boolean
        Get
            If Me.IsBlob Then
                If Not IsDBNull(ValueText) And Not ValueText = "" Then
                    BlobExists = (Len(ValueText) > 0)
                Else
                    BlobExists = False
                End If
            End If
        End Get
    End Property
    
    Public ReadOnly Property Entity() As IEntity
        Get
            Entity = m.Entity_Renamed
        End Get
    End Property
    
    Public ReadOnly Property Project() As Project
        Get
            Project = m.Project_Renamed
        End Get
    End Property
    
    Public ReadOnly Property DataBase() As Database
        Get
            DataBase = m.DataBase_Renamed
        End Get
    End Property
    
    Public ReadOnly Property UnitType() As RegistryNode
        Get
            Return Nothing
        End Get
    End Property
    
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return m.IsDirty
        End Get
    End Property
    
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = m.IsNew
        End Get
    End Property
    
    ''' <summary>
    ''' The getter resolves the stored key against the registry on every call and gives Nothing when
    ''' no key is set. The setter keeps only the node's key.
    ''' </summary>
    Public Property CompareType() As RegistryNode
        Get
            If Len(m.CompareType) > 0 Then
                CompareType = DataBase.RegistryNodes.Item(m.CompareType)
            End If
        End Get
        Set(ByVal Value As RegistryNode)
            If Not Value Is Nothing Then
                m.CompareType = Value.Key
            Else
                m.CompareType = ""
            End If
        End Set
    End Property
    
    Public ReadOnly Property Key() As String
        Get
            Key = m.PropertyTagCode
        End Get
    End Property
    
    Public ReadOnly Property Name() As String
        Get
            Name = PropertyType.PropertyName
        End Get
    End Property
    
    ''' <summary>
    ''' Looked up by tag code on every call; requires m.DataBase_Renamed to be set.
    ''' </summary>
    Public ReadOnly Property PropertyType() As PropertyType
        Get
            PropertyType = m.DataBase_Renamed.PropertyTypes.Item(m.PropertyTagCode)
        End Get
    End Property
    
    Public ReadOnly Property IsObject() As Boolean
        Get
            IsObject = PropertyType.IsObject
        End Get
    End Property
    
    Public ReadOnly Property IsBlob() As Boolean
        Get
            IsBlob = (Me.PropertyType.FieldType.Key = "FT_TEXTBLOB" Or Me.PropertyType.FieldType.Key = "FT_BYTEBLOB")
        End Get
    End Property
    
    ''' <summary>
    ''' Objects and arrays are empty only when Nothing. Other values are empty when their text form
    ''' is empty, so DBNull and "" count as empty but 0 does not, since it gives "0".
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If IsObject Or TypeOf m.Value Is Array Then
                IsEmpty = (m.Value Is Nothing)
            Else
                IsEmpty = (Len(m.Value & "") = 0)
            End If
        End Get
    End Property
    
    Public ReadOnly Property Sortable() As Boolean
        Get
            Sortable = Not IsBlob
        End Get
    End Property
    
    Public ReadOnly Property Searchable() As Boolean
        Get
            Searchable = PropertyType.Searchable
        End Get
    End Property
    
    ''' <summary>
    ''' Prefers CP_EQUAL from the field type's compare-type list, falls back to the first item, and
    ''' gives Nothing when the list is empty.
    ''' </summary>
    Public ReadOnly Property DefaultCompareType() As RegistryNode
        Get
            Dim colValues As RegistryNodes
            colValues = PropertyType.FieldType.InfoList.GetValues("NROL_COMPARETYPES")
            If colValues.Count > 0 Then
                If Not colValues.Item("CP_EQUAL") Is Nothing Then
                    DefaultCompareType = colValues.Item("CP_EQUAL")
                Else
                    DefaultCompareType = colValues.Item(1)
                End If
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Arrays give their element count, strings their length and DBNull gives 0. Any other value,
    ''' including Nothing, raises an exception.
    ''' </summary>
    Private Function ComputeSize(ByVal obj As Object) As Integer
        If TypeOf obj Is Array Then
            Dim arrData As Array = CType(obj, Array)
            Return arrData.Length
        ElseIf TypeOf obj Is String Then
            Dim strData As String = obj
            Return strData.Length
        ElseIf IsDBNull(obj) Then
            Return 0
        Else
            Throw New Exception("Unknown type")
        End If
    End Function

    ''' <summary>
    ''' A blob held as Nothing is read on demand from the entity's location: text blobs through
    ''' ReadTextStream and byte blobs through ReadByteStream. The read data is returned. The setter
    ''' marks the property dirty before notifying the entity, so the entity is already dirty when it
    ''' learns of the change.
    ''' </summary>
    Public Property Value() As Object
        Get
            Select Case True
                Case IsBlob
                    If m.Value Is Nothing Then
                        Dim strText As Object = Nothing
                        Dim arrData As Object = Nothing

                        Select Case Me.PropertyType.FieldType.Key
                            Case "FT_TEXTBLOB"
                                strText = m.Entity_Renamed.Location.ReadTextStream(Me)
                                arrData = strText
                            Case "FT_BYTEBLOB"
                                arrData = m.Entity_Renamed.Location.ReadByteStream(Me)
                        End Select

                        If ComputeSize(arrData) < 0 Then
                            m.Value = arrData
                        End If
                        Return arrData
                    Else
                        Return m.Value
                    End If
                Case IsObject
                    Return m.Value
                Case Else
                    Return m.Value
            End Select
        End Get

        Set(ByVal Value As Object)
            Dim flgAction As Boolean

            flgAction = x_SetValue(Value)
            If flgAction Then
                x_SetDirty()
                p_PropertyChanged()
            End If
        End Set

    End Property

    ''' <summary>
    ''' Display text. Byte arrays are decoded as UTF-8 and object values show the node's name.
    ''' Prefixing "0" before Val makes an empty or DBNull value read as 0. Example: a revision
    ''' number of 7 shows as "007", and "12" reads as "012", giving 12.
    ''' </summary>
    Public ReadOnly Property ValueText() As String
        Get
            Select Case True
                Case IsBlob 
                    ' In the blob branch the file size is read from the stored value without
                    ' triggering a blob read.
                    If m.PropertyTagCode = "PROP_FILESIZE" Then
                        ValueText = MACRO_BYTESIZETEXT(Val(m.Value & ""))
                    ElseIf TypeOf Value Is Array Then
                        ValueText = System.Text.ASCIIEncoding.UTF8.GetString(CType(Value, Byte()))
                    Else
                        ValueText = Value & ""
                    End If

                Case IsObject
                    Dim oObject As INode = CType(Value, INode)
                    If Not oObject Is Nothing Then
                        ValueText = oObject.Name(False)
                    Else
                        ValueText = ""
                    End If
                Case Else
                    Select Case m.PropertyTagCode
                        Case "PROP_FILESIZE"
                            ValueText = MACRO_BYTESIZETEXT(Val("0" & Value))
                        Case "PROP_SFBREVISIONNO"
                            ValueText = VB6.Format(Val("0" & Value), "000")
                        Case Else
                            ValueText = Value & ""
                    End Select
            End Select
        End Get

    End Property

    
#End Region

#Region "INTERNAL FUNCTIONS"
    
    ''' <summary>
    ''' The stored value as it stands (a blob not read yet stays Nothing), and its restore as a
    ''' pristine value, for the entity's undo.
    ''' </summary>
    Friend ReadOnly Property x_RawValue() As Object
        Get
            Return m.Value
        End Get
    End Property

    ''' <summary>
    ''' Restores without notifying the entity, and leaves IsNew unchanged.
    ''' </summary>
    Friend Sub x_RestoreValue(ByVal vValue As Object)
        m.Value = vValue
        m.IsDirty = False
    End Sub

    ''' <summary>
    ''' False makes the value pristine by clearing both flags. True sets the dirty flag and passes
    ''' the previous state on, so the entity is told only on a clean-to-dirty transition.
    ''' </summary>
    Friend Sub x_SetDirty(Optional ByVal NewVal As Boolean = True)
        If Not NewVal Then 'makes value pristine - loaded or commited
            m.IsNew = False
            m.IsDirty = False
        Else
            Dim flgOldDirty As Boolean

            flgOldDirty = IsDirty
            m.IsDirty = True
            p_DirtyChanged(flgOldDirty)
        End If

    End Sub
    
    ''' <summary>
    ''' Loads a stored record. The flags are cleared first, and x_SetValue is called directly rather
    ''' than through the Value setter, so loading neither marks the property dirty nor notifies the
    ''' entity.
    ''' </summary>
    Friend Sub x_AddValueFromRecordset(ByRef oRs As System.Data.DataTableReader, ByVal fInitWithBlobData As Boolean)
        m.IsNew = False
        m.IsDirty = False

        Select Case PropertyType.FieldType.Key
            Case "FT_TEXT"
                x_SetValue(oRs("ValueText"))
            Case "FT_TEXTBLOB"
                ' With blob data requested, text is not kept: a non-empty blob is left as Nothing
                ' to be read on demand, and an empty one becomes DBNull.
                If fInitWithBlobData Then
                    If Len(oRs("ValueTextBlob") & "") = 0 Then
                        m.Value = DBNull.Value
                    Else
                        m.Value = Nothing
                    End If
                Else
                    ' Without blob data, a nonzero exists flag leaves Nothing so Value reads the
                    ' blob later, and a zero flag stores DBNull for no blob.
                    m.Value = IIf(Math.Abs(oRs("TextBlobExists")), Nothing, DBNull.Value)
                End If
            Case "FT_BYTEBLOB"
                If fInitWithBlobData Then
                    x_SetValue(oRs("ValueByteBlob"))
                Else
                    m.Value = IIf(Math.Abs(oRs("ByteBlobExists")), Nothing, DBNull.Value)
                End If
            Case "FT_LONG"
                x_SetValue(oRs("ValueLong"))
            Case "FT_FLOAT"
                x_SetValue(oRs("ValueFloat"))
            Case "FT_DATETIME"
                x_SetValue(oRs("ValueDateTime"))

            Case "FT_NODEKEY"
                x_SetValue(DataBase.RegistryNodes(oRs("ValueNodeKey")))
            Case "FT_LANGUAGECODE"
                x_SetValue(DataBase.Languages(oRs("ValueLanguageCode")))
            ' Builds a fresh Node from the stored entity GUID, text and project GUID, rather than
            ' resolving it through a collection.
            Case "FT_ENTITY"
                Dim oNode As Node
                oNode = New Node
                oNode.Init(oRs("ValueEntityGUID") & "", oRs("ValueText"), Nothing, Nothing, oRs("ValueProjectGUID"))
                Call x_SetValue(oNode)
        End Select
    End Sub
    
    ''' <summary>
    ''' The entity is marked dirty with Date.MinValue only when this property's dirty state actually
    ''' changed.
    ''' </summary>
    Private Sub p_DirtyChanged(ByVal fOldDirty As Boolean)
        If fOldDirty <> IsDirty Then
            If Not m.Entity_Renamed Is Nothing Then m.Entity_Renamed.x_SetDirty(True, Date.MinValue)
        End If
    End Sub
    
    Private Sub p_PropertyChanged()
        If Not m.Entity_Renamed Is Nothing Then
            m.Entity_Renamed.BaseEntity.x_PropertyChanged(Me)
        End If
    End Sub
    
    ''' <summary>
    ''' Normalises the input to the field type, stores it when it differs and returns whether it
    ''' changed. Because vInValue is ByRef, coercions such as the numeric conversion are written
    ''' back to a variable passed by the caller.
    ''' </summary>
    Friend Function x_SetValue(ByRef vInValue As Object) As Boolean
        Dim flgValueChanged As Boolean
        Dim intIndex As Integer
        Dim oNode As INode
        Dim vNewInValue As Object

        ' A non-object property given a node stores the node's name instead, or DBNull for no
        ' node, by calling itself again.
        If IsReference(vInValue) And Not IsObject And TypeOf vInValue Is INode Then
            oNode = vInValue
            If oNode Is Nothing Then
                vNewInValue = DBNull.Value
            Else
                vNewInValue = oNode.Name(False)
            End If
            flgValueChanged = x_SetValue(vNewInValue)
        ElseIf Not IsReference(vInValue) And IsObject Then
            'must be an object
            Err.Raise(vbObjectError + 10000, "", "Can't set object value to property '" & PropertyType.PropertyName & "'")
        Else
            If IsReference(vInValue) And TypeOf vInValue Is INode Then
                oNode = vInValue
            Else
                oNode = Nothing

                If Not IsDBNull(vInValue) Then
                    ' UBound of an array with no elements is -1, so an empty array is stored as
                    ' DBNull.
                    If IsArray(vInValue) Then
                        intIndex = UBound(vInValue)
                        If Err.Number <> 0 Or intIndex = -1 Then
                            Err.Clear()
                            x_SetValue = x_SetValue(DBNull.Value)
                            Exit Function
                        End If
                    Else
                        ' A zero-length value is stored as DBNull, so "" and DBNull are kept the
                        ' same way.
                        If Len(vInValue) = 0 Then
                            x_SetValue = x_SetValue(DBNull.Value)
                            Exit Function
                        End If
                    End If
                End If
            End If

            If IsObject Then
                If Not oNode Is Nothing Then
                    Select Case PropertyType.FieldType.Key
                        Case "FT_NODEKEY"
                            ' A node of the wrong kind for the field type becomes Nothing, which
                            ' clears the value rather than storing it.
                            If Not TypeOf oNode Is RegistryNode Then oNode = Nothing
                        Case "FT_LANGUAGECODE"
                            If Not TypeOf oNode Is Language Then oNode = Nothing
                        Case "FT_ENTITY"
                            If Not TypeOf oNode Is INode Then oNode = Nothing
                    End Select
                End If

                ' Object values count as changed only when the reference differs, not when the
                ' contents differ.
                If (TypeOf oNode Is INode Or oNode Is Nothing) And (TypeOf m.Value Is INode Or m.Value Is Nothing) Then
                    flgValueChanged = Not MACRO_OBJIDENTICAL(m.Value, oNode)
                Else
                    flgValueChanged = (Not IsDBNull(oNode) And IsDBNull(m.Value))
                End If

            Else
                If Not IsDBNull(vInValue) Then
                    Select Case Me.PropertyType.FieldType.Key
                        Case "FT_LONG"
                            ' Example: "12.7abc" gives Val 12.7 and then Int 12; text with no
                            ' leading number gives 0.
                            vInValue = Int(Val(vInValue))
                        Case "FT_FLOAT"
                            vInValue = Val(vInValue)
                        Case "FT_DATETIME"
                            If Not IsDate(vInValue) Then vInValue = DBNull.Value
                    End Select
                End If

                ' Blobs always count as changed, so their data is never compared.
                If Not IsBlob Then
                    flgValueChanged = Not MACRO_VARIDENTICAL(m.Value, vInValue)
                Else
                    flgValueChanged = True
                End If
            End If
            If flgValueChanged Then
                Select Case Me.PropertyType.FieldType.Key
                    Case "FT_TEXT", "FT_LONG", "FT_FLOAT", "FT_DATETIME"
                        m.Value = vInValue
                    Case "FT_TEXTBLOB"
                        m.Value = vInValue
                    Case "FT_BYTEBLOB"
                        m.Value = vInValue
                    Case "FT_NODEKEY"
                        If oNode Is Nothing Then
                            m.Value = Nothing
                        ElseIf TypeOf oNode Is RegistryNode Then
                            m.Value = oNode
                        Else
                            m.Value = Nothing
                        End If
                    Case "FT_LANGUAGECODE"
                        If oNode Is Nothing Then
                            m.Value = Nothing
                        ElseIf TypeOf oNode Is Language Then
                            m.Value = oNode
                        Else
                            m.Value = Nothing
                        End If
                    Case "FT_ENTITY"
                        If oNode Is Nothing Then
                            m.Value = Nothing
                        ElseIf TypeOf oNode Is INode Then
                            m.Value = oNode
                        Else
                            m.Value = Nothing
                        End If
                End Select
            End If
        End If

        x_SetValue = flgValueChanged 'final return in several functionbranches
    End Function
#End Region

#Region "PRIVATE INIT/TERMINATE"
    
    ''' <summary>
    ''' A new property starts empty as DBNull, new and clean.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        m.Value = DBNull.Value
        m.IsNew = True
        m.IsDirty = False

    End Sub
    
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

#End Region

    ''' <summary>
    ''' Builds a one-based record with slot 0 unused: tag code, DBNull, field type key, database
    ''' value, display text and project GUID. For blobs, the text slot holds "1" or "0" for
    ''' non-empty or empty. dwByteCount is added to, not reset, so callers can total several
    ''' properties.
    ''' </summary>
    Friend Function x_PropertyData(ByRef dwByteCount As Integer) As Object
        Dim arrRecord() As Object = New Object(6) {}


        arrRecord(1) = m.PropertyTagCode
        arrRecord(2) = System.DBNull.Value
        arrRecord(3) = PropertyType.FieldType.Key
        arrRecord(4) = DBValue()
        If Not Me.IsBlob Then
            arrRecord(5) = Me.ValueText
        Else
            ' CInt(True) is -1, so a non-empty blob gives Abs(-1) = 1 and the text "1".
            arrRecord(5) = CStr(Math.Abs(CInt(Not Me.IsEmpty)))
        End If


        ' legger med prosjektguid
        If m.PropertyTagCode.Equals("PROP_WORKTYPE_2") Then
            ' This tag takes the secondary key of its node value instead, so its value must be a
            ' node.
            arrRecord(6) = CType(Me.Value, INode).SecondaryKey
        Else
            If Not Me.Project Is Nothing Then
                arrRecord(6) = Me.Project.ProjectGUID
            End If
        End If
        
        Dim intIndex As Integer

        ' Byte blobs count their array length and other slots their text length. DBNull slots and
        ' an unset project slot add nothing. Example: PROP_NAME with value "Pump" and no project
        ' adds 9 + 7 + 4 + 4 = 24.
        For intIndex = 1 To 6
            Dim x As Object = arrRecord(intIndex)
            If Not IsDBNull(x) Then
                If arrRecord(3) = "FT_BYTEBLOB" And intIndex = 4 Then ' byteblob
                    dwByteCount += UBound(x) - LBound(x) + 1
                Else
                    dwByteCount += Len(x)
                End If
            End If
        Next

        x_PropertyData = VB6.CopyArray(arrRecord)
    End Function
    ''' <summary>
    ''' Scalar and blob types return the stored value as is. Node-key and entity types return the
    ''' entity GUID for entities and the node key otherwise. Language types return the language
    ''' code. A missing object gives DBNull.
    ''' </summary>
    Public Function DBValue() As Object
        If Me.PropertyType.FieldType.Key = "FT_TEXT" Then
            DBValue = m.Value
        ElseIf Me.PropertyType.FieldType.Key = "FT_BYTEBLOB" Then
            DBValue = m.Value
        ElseIf Me.PropertyType.FieldType.Key = "FT_LONG" Then
            DBValue = m.Value
        ElseIf Me.PropertyType.FieldType.Key = "FT_FLOAT" Then
            DBValue = m.Value
        ElseIf Me.PropertyType.FieldType.Key = "FT_DATETIME" Then
            DBValue = m.Value
        ElseIf Me.PropertyType.FieldType.Key = "FT_TEXTBLOB" Then
            If Not IsDBNull(m.Value) Then
                If Me.PropertyType.DataType.Key = "DT_HTML" Then
                    DBValue = m.Value
                Else
                    DBValue = m.Value
                End If
            Else
                DBValue = m.Value

            End If


        ElseIf Me.PropertyType.FieldType.Key = "FT_NODEKEY" Or Me.PropertyType.FieldType.Key = "FT_ENTITY" Then
            Dim oObject As INode = m.Value
            If oObject Is Nothing Then
                DBValue = System.DBNull.Value
            ElseIf TypeOf oObject Is IEntity Then
                DBValue = CType(oObject, IEntity).EntityGUID
            Else
                DBValue = oObject.Key
            End If

        ElseIf Me.PropertyType.FieldType.Key = "FT_LANGUAGECODE" Then
            Dim oLanguage As Language = m.Value
            If oLanguage Is Nothing Then
                DBValue = System.DBNull.Value
            Else
                DBValue = oLanguage.LanguageCode
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies another property's value and checks references against this property's context. An
    ''' entity is kept across projects only if it exists in this entity's project, and registry
    ''' nodes and languages only if this database has their key. It uses x_SetValue, so it neither
    ''' marks the property dirty nor notifies the entity.
    ''' </summary>
    Friend Sub x_SetDataFromProperty(ByVal refSource As Property_Renamed, ByRef refOrgProject As Project)
        If Me.PropertyType.FieldType.Key = "FT_ENTITY" Then
            If Velvotro.modVelvotroMACROS.MACRO_SAMEPROJECT(Project, refOrgProject) Then
                Me.x_SetValue(refSource.Value)
            Else 'look up matching entity in new project
                Dim oNode As Node = refSource.Value
                If Not oNode Is Nothing AndAlso Not m.Entity_Renamed.Project.EntityExists(refSource.Value) Then
                    oNode = Nothing
                End If
                Me.x_SetValue(oNode)
            End If

        ElseIf Me.PropertyType.FieldType.Key = "FT_NODEKEY" Then
            Dim oTemp As RegistryNode
            oTemp = refSource.Value
            If Not oTemp Is Nothing Then
                If DataBase.RegistryNodes.Item(oTemp.Key) Is Nothing Then
                    oTemp = Nothing
                End If
            End If

            Me.x_SetValue(oTemp)
        ElseIf Me.PropertyType.FieldType.Key = "FT_LANGUAGECODE" Then
            Dim oLanguage As Language
            oLanguage = refSource.Value
            If Not oLanguage Is Nothing Then
                If DataBase.Languages.Item(oLanguage.LanguageCode) Is Nothing Then
                    oLanguage = Nothing
                End If
            End If

            Me.x_SetValue(oLanguage)
        Else
            Me.x_SetValue(refSource.Value)
        End If
    End Sub

    ''' <summary>
    ''' One-based record of four slots: field type key, property type key, compare type key and
    ''' database value. A compare type must be set, since its Key is read directly.
    ''' </summary>
    Friend Function x_GetCompareVariantArray() As Object
        Dim arrRecord() As Object = New Object(4) {}

        arrRecord(1) = Me.PropertyType.FieldType.Key
        arrRecord(2) = Me.PropertyType.Key
        arrRecord(3) = Me.CompareType.Key
        arrRecord(4) = Me.DBValue

        x_GetCompareVariantArray = VB6.CopyArray(arrRecord)
    End Function

    ''' <summary>
    ''' Drops the owner references like x_Reset does, but always keeps the value.
    ''' </summary>
    Friend Sub x_KillReferences()
        m.Entity_Renamed = Nothing
        m.Project_Renamed = Nothing
        m.DataBase_Renamed = Nothing
    End Sub

    ''' <summary>
    ''' Marks the blob as absent. Value reads from the location only when the stored value is
    ''' Nothing, so after this call no read takes place, and the dirty flags are unchanged.
    ''' </summary>
    Friend Sub x_ClearBlobData()
        m.Value = DBNull.Value
    End Sub

End Class
