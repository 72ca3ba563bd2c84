' Exposes helpers from modCasting and modVelvotroMACROS as public instance methods of a
' COM-visible class. Each casting wrapper passes its argument to the modCasting function of the
' same name and returns that result. GetStaticChapter is the one method that combines calls.
Imports System.Runtime.InteropServices

<ProgId("Global_Renamed_NET.Global_Renamed")> _
Public Class Global_Renamed
#Region "Global Methods"

#Region "Wrappers for localMACRO modules"

    'PURPOSE:
    'Returns STATICCHAPTER(refEntity,strNodeKey) with strNodeKey resolved
    Public Function GetStaticChapter(ByVal refEntity As IEntity, ByVal strNodeKey As String) As IEntity
        ' The key is first resolved through the registry of the entity's own database.
        ' MACRO_STATICCHAPTER then receives the chapter type's NodeName, not strNodeKey, to search
        ' refEntity.StaticChapters.
        Dim refChapterType As RegistryNode = Me.IEntityDatabase(refEntity).RegistryNodes(strNodeKey)
        GetStaticChapter = modVelvotroMACROS.MACRO_STATICCHAPTER(refEntity.StaticChapters, refChapterType.NodeName)
    End Function

#End Region

#Region "Wrappers for modCasting methods"

    Public Function IEntity(ByVal refEntity As Velvotro.IEntity) As IEntity
        IEntity = modCasting.IEntity(refEntity)
    End Function

    Public Function ILink(ByVal refLink As Link) As Link
        ILink = modCasting.ILink(refLink)
    End Function

    Public Function IChildEntity(ByVal refLink As Link) As IEntity
        IChildEntity = modCasting.IChildEntity(refLink)
    End Function

    Public Function IsLink(ByVal refEntity As IEntity) As Boolean
        IsLink = modCasting.IsLink(refEntity)
    End Function

    Public Function IEntityDatabase(ByVal refEntity As IEntity) As Database
        IEntityDatabase = modCasting.IEntityDatabase(refEntity)
    End Function
    
    Public Function IEntityProject(ByVal refEntity As IEntity) As Project
        IEntityProject = modCasting.IEntityProject(refEntity)
    End Function

#End Region

#End Region
End Class
