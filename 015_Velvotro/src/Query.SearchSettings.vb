Imports System.Runtime.InteropServices
Imports NodeLib.Enums
Imports Utility.Strings

Partial Public Class Query
    Implements NodeLib.INode


#Region " Member variables "
#Region " Structures "
    ''' <summary>
    ''' Search settings kept by a Query. Paging fields hold counts and a page number; ResultEntities
    ''' holds the objects found.
    ''' </summary>
    Private Structure udtSearchSettings
        Public Key_Renamed As String
        Public Project_Renamed As Velvotro.Project

        Public AdvancedSearchMode As Boolean          'Er avanceret søgning slået til?
        Public RevisionSearchMode As Boolean 'Søg kun i initialiserede
        Public PolymorphSearch As Boolean
        Public DisableDetailSearch As Boolean         'Nødvendig for søgning i XML-felter. 
        Public SelectableEntityTypes As RegistryNodes        'Liste af valgbare fagbovejtstyper
        'fordi søgevinduet pt. bruger fagobjekt-lister
        Public SearchName As String                   'Foretag søgning i fagobjektet navn eller titel
        Public SearchWork As String                   'Foretag fuldtekstsøgning i værk-dokumentet
        Public SearchProperties As Properties            'Foretag søgning i de udvalgte felter

        Public SelectedEntity As IEntity             'Véd stamoplysninger for det refererende fagobjekt
        Public EntityType_Renamed As RegistryNode                   '"PSEUDOENTITY"
        Public StatusType As System.Collections.ArrayList

        Public RecordCount As Integer                    'Viser hvor mange forekomster, der findes
        Public CurrentPage As Integer                    'Viser hvilken side, der er aktuel
        Public PageCount As Integer                      'Viser hvor mange sider, der findes

        Public ResultEntities As Entities              'Indeholder fundne objekter

        Public Initialized As Boolean                 'Er der etableret defaults

        ''' <summary>
        ''' Field-by-field copy. Any field added to the structure must also be copied here, or the
        ''' copy gets its default value.
        ''' </summary>
        Public Sub New(ByVal original As udtSearchSettings)
            Key_Renamed = original.Key_Renamed
            Project_Renamed = original.Project_Renamed
            AdvancedSearchMode = original.AdvancedSearchMode
            RevisionSearchMode = original.RevisionSearchMode
            PolymorphSearch = original.PolymorphSearch
            DisableDetailSearch = original.DisableDetailSearch
            SelectableEntityTypes = original.SelectableEntityTypes
            SearchName = original.SearchName
            SearchWork = original.SearchWork
            SearchProperties = original.SearchProperties
            SelectedEntity = original.SelectedEntity
            EntityType_Renamed = original.EntityType_Renamed
            StatusType = original.StatusType
            RecordCount = original.RecordCount
            CurrentPage = original.CurrentPage
            PageCount = original.PageCount
            ' Collection is a reference type, so the copy and the original share one result
            ' collection; changes through either show in both.
            ResultEntities = original.ResultEntities
            Initialized = original.Initialized
        End Sub
    End Structure

#End Region 'Structures
#End Region 'Member variables

#Region " Events "
#End Region 'Events

#Region " Properties "
#End Region 'Properties

#Region " Methods "
#End Region 'Methods


End Class 'Query
