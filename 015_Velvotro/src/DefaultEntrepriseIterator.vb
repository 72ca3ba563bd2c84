' Reports an entreprise node to a visitor as nested Visit/Leave calls. A first pass over the
' direct sub-nodes takes the customer name and building case from a Work's project. The entreprise
' is then opened with those values, each sub-node is walked recursively, and the entreprise is
' closed. Works recurse into their attached building parts, while building parts, VariableYdelser
' and TillaegFradrag are leaves, each reported with its Prisbaerende and Afsluttet flags.
' Sub-nodes of any other type are skipped.
Imports NodeLib

Public Class DefaultEntrepriseIterator : Implements EntrepriseIterator

    Public Sub Iterate(ByVal visitor As EntrepriseVisitor, _
                        ByVal entrepriseNode As EnprepriseNode) Implements EntrepriseIterator.Iterate
        ' Both values stay empty if no Work sub-node exists. If there are several, each one
        ' overwrites them, so the last Work in SubNodes decides.
        Dim strKunde As String = ""
        Dim strSagsNr As String = ""

        Dim subEntity As IEntity
        For Each subEntity In CType(entrepriseNode, NodeLib.INode).SubNodes
            If TypeOf (subEntity) Is Work Then
                strKunde = CType(subEntity, Work).Project.Properties.Item("PROP_CUSTOMERNAME").ValueText
                strSagsNr = CType(subEntity, Work).Project.Properties.Item("PROP_BUILDINGCASE").ValueText
            End If
        Next

        ' The visit opens only after the scan, so the customer values are already known when
        ' VisitEntreprise is called.
        visitor.VisitEntreprise(entrepriseNode.Name, strKunde, strSagsNr)
        For Each subEntity In CType(entrepriseNode, NodeLib.INode).SubNodes
            IterateSubNode(visitor, subEntity)
        Next
        visitor.LeaveEntreprise()
    End Sub

    Private Sub IterateSubNode(ByVal visitor As EntrepriseVisitor, ByVal node As INode)
        If TypeOf (node) Is BuildingPart Then
            Dim strDKB As String
            strDKB = ""
            ' The suffix is added only when PROP_DKB is present and non-empty. For example, an
            ' entity named Wall with value 12 is reported as "Wall (DBK: 12)".
            If CType(node, IEntity).Properties("PROP_DKB") AndAlso CType(node, IEntity).Properties.Item("PROP_DKB").ValueText.Length > 0 Then
                strDKB = " (DBK: " & CType(node, IEntity).Properties.Item("PROP_DKB").ValueText & ")"
            End If
            visitor.VisitBuildingPart(CType(node, IEntity).EntityName & strDKB, Prisbaerende(node), Afsluttet(node))
            visitor.LeaveBuildingPart()

        ElseIf TypeOf (node) Is Work Then
            visitor.VisitWork(CType(node, IEntity).EntityName, Prisbaerende(node), Afsluttet(node))
            Dim attachedEntity As IEntity
            ' Attached building parts go back through IterateSubNode, so their Visit/Leave pairs
            ' fall between this work's VisitWork and LeaveWork.
            For Each attachedEntity In MACRO_FINDATTACHED_BUILDINGPARTS(CType(node, Work))
                IterateSubNode(visitor, attachedEntity)

            Next
            visitor.LeaveWork(CType(node, IEntity).EntityName)
        ElseIf TypeOf (node) Is VariableYdelser Then
            visitor.VisitVariableYdelser(CType(node, IEntity).EntityName, Prisbaerende(node), Afsluttet(node))
            visitor.LeaveVariableYdelser()
        ElseIf TypeOf (node) Is TillaegFradrag Then
            visitor.VisitTillaegFradrag(CType(node, IEntity).EntityName, Prisbaerende(node), Afsluttet(node))
            visitor.LeaveTillaegFradrag()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when PROP_PRISBAERENDE exists and its text equals the name of the BOOL_YES
    ''' registry node. When the property is absent, the function ends without a Return and yields
    ''' the default False.
    ''' </summary>
    Private Function Prisbaerende(ByVal entity As IEntity) As Boolean
        If entity.Properties("PROP_PRISBAERENDE") Then
            Return entity.Properties.Item("PROP_PRISBAERENDE").ValueText = entity.Database.RegistryNodes("BOOL_YES").NodeName
        End If
    End Function

    Private Function Afsluttet(ByVal entity As IEntity) As Boolean
        ' A node counts as finished when its status type's name matches the name of the STATUS_OK
        ' registry node.
        Return entity.StatusType.NodeName = entity.Database.RegistryNodes("STATUS_OK").NodeName
    End Function
End Class
