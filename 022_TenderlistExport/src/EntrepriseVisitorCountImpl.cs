using Velvotro;

namespace TenderList
{
    /// <summary>
    /// Counts the Visit calls of one walk of an enterprise, so that the progress of the export walk
    /// can be told as a share of it.
    /// </summary>
    public class EntrepriseVisitorCountImpl : EntrepriseVisitor
    {
        public int Counter { get; private set; }

        public void VisitEntreprise(string entrepriseNodeName, string bygherre, string byggesag) { Counter++; }
        public void LeaveEntreprise() { }
        public void VisitWork(string workName, bool prisbaerende, bool afsluttet) { Counter++; }
        public void LeaveWork(string workName) { }
        public void VisitTillaegFradrag(string tillaegFradragName, bool prisbaerende, bool afsluttet) { Counter++; }
        public void LeaveTillaegFradrag() { }
        public void VisitVariableYdelser(string variableYdelserName, bool prisbaerende, bool afsluttet) { Counter++; }
        public void LeaveVariableYdelser() { }
        public void VisitBuildingPart(string buildingpartName, bool prisbaerende, bool afsluttet) { Counter++; }
        public void LeaveBuildingPart() { }
    }
}
