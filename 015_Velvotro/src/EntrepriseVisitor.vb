''' <summary>
''' Callbacks for walking an entreprise tree: the entreprise, work, TillaegFradrag, VariableYdelser
''' and building part levels each get a Visit paired with a Leave, the lower levels receive a name
''' plus prisbaerende and afsluttet flags, and only LeaveWork repeats its name.
''' </summary>
Public Interface EntrepriseVisitor

    Sub VisitEntreprise(entrepriseNodeName As String, bygherre As String, byggesag As String)

    Sub LeaveEntreprise()

    Sub VisitWork(workName As String, prisbaerende As Boolean, afsluttet As Boolean)

    Sub LeaveWork(workName As String)

    Sub VisitTillaegFradrag(tillaegFradragName As String, prisbaerende As Boolean, afsluttet As Boolean)

    Sub LeaveTillaegFradrag()

    Sub VisitVariableYdelser(variableYdelserName As String, prisbaerende As Boolean, afsluttet As Boolean)

    Sub LeaveVariableYdelser()

    Sub VisitBuildingPart(buildingpartName As String, prisbaerende As Boolean, afsluttet As Boolean)

    Sub LeaveBuildingPart()

End Interface
