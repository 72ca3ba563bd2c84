using Velvotro;

namespace TenderList
{
    /// <summary>
    /// Passes every call on to the wrapped visitor and, after each Visit, sets the settings'
    /// progress to the share of the counted Visit calls done so far (0 to 100).
    /// </summary>
    public class EntrepriseVisitorProgressImpl : EntrepriseVisitor
    {
        private readonly EntrepriseVisitor _visitor;
        private readonly TenderListExportSettings _settings;
        private readonly int _count;
        private int _done = 0;

        public EntrepriseVisitorProgressImpl(EntrepriseVisitor visitor, TenderListExportSettings settings, int count)
        {
            _visitor = visitor;
            _settings = settings;
            _count = count;
        }

        private void Visited()
        {
            _done++;
            _settings.ProgressStatus = _done * 100.0 / _count;
        }

        public void VisitEntreprise(string entrepriseNodeName, string bygherre, string byggesag)
        {
            _visitor.VisitEntreprise(entrepriseNodeName, bygherre, byggesag);
            Visited();
        }

        public void LeaveEntreprise() { _visitor.LeaveEntreprise(); }

        public void VisitWork(string workName, bool prisbaerende, bool afsluttet)
        {
            _visitor.VisitWork(workName, prisbaerende, afsluttet);
            Visited();
        }

        public void LeaveWork(string workName) { _visitor.LeaveWork(workName); }

        public void VisitTillaegFradrag(string tillaegFradragName, bool prisbaerende, bool afsluttet)
        {
            _visitor.VisitTillaegFradrag(tillaegFradragName, prisbaerende, afsluttet);
            Visited();
        }

        public void LeaveTillaegFradrag() { _visitor.LeaveTillaegFradrag(); }

        public void VisitVariableYdelser(string variableYdelserName, bool prisbaerende, bool afsluttet)
        {
            _visitor.VisitVariableYdelser(variableYdelserName, prisbaerende, afsluttet);
            Visited();
        }

        public void LeaveVariableYdelser() { _visitor.LeaveVariableYdelser(); }

        public void VisitBuildingPart(string buildingpartName, bool prisbaerende, bool afsluttet)
        {
            _visitor.VisitBuildingPart(buildingpartName, prisbaerende, afsluttet);
            Visited();
        }

        public void LeaveBuildingPart() { _visitor.LeaveBuildingPart(); }
    }
}
