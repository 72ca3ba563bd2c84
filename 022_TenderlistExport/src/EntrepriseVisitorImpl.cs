using TenderlistExport;
using Velvotro;

namespace TenderList
{
    /// <summary>
    /// Writes the tender list of one enterprise to the spreadsheet at the settings' FilePath. Items
    /// that are not price-bearing or not finished are left out unless the settings include them;
    /// a work carries no price of its own, so it is left out only when unfinished, and its building
    /// parts go with it.
    /// </summary>
    public class EntrepriseVisitorImpl : EntrepriseVisitor
    {
        private readonly TenderListExportSettings _settings;
        private SpreadSheetGenerator _generator = null;
        private bool _workIncluded = false;

        public EntrepriseVisitorImpl(TenderListExportSettings settings)
        {
            _settings = settings;
        }

        private bool Included(bool prisbaerende, bool afsluttet)
        {
            return (prisbaerende || _settings.MedtagIkkePrisbaerende) && (afsluttet || _settings.MedtagIkkeAfsluttede);
        }

        public void VisitEntreprise(string entrepriseNodeName, string bygherre, string byggesag)
        {
            _generator = new SpreadSheetGenerator(_settings.FilePath, entrepriseNodeName, bygherre, byggesag);
            _generator.GenerateFrontPage();
        }

        public void LeaveEntreprise()
        {
            _generator.AddTotalSumWorkToOpsamling();
            _generator.AddTotalSumTillaegFradrag();
            _generator.AddEnhedsprisHeaderAndStaticText();
            _generator.ResolvePageNumbers();
        }

        public void VisitWork(string workName, bool prisbaerende, bool afsluttet)
        {
            _workIncluded = Included(true, afsluttet);
            if (_workIncluded)
            {
                _generator.AddWorkSheet(workName);
            }
        }

        public void LeaveWork(string workName)
        {
            if (_workIncluded)
            {
                _generator.AddTotalSumBuildingpartToWork(workName);
                _generator.AddWorkPartToOpsamling(workName);
            }
            _workIncluded = false;
        }

        public void VisitTillaegFradrag(string tillaegFradragName, bool prisbaerende, bool afsluttet)
        {
            if (Included(prisbaerende, afsluttet))
            {
                _generator.AddTillaegFradrag(tillaegFradragName);
            }
        }

        public void LeaveTillaegFradrag() { }

        public void VisitVariableYdelser(string variableYdelserName, bool prisbaerende, bool afsluttet)
        {
            if (Included(prisbaerende, afsluttet))
            {
                _generator.AddEnhedspris(variableYdelserName);
            }
        }

        public void LeaveVariableYdelser() { }

        public void VisitBuildingPart(string buildingpartName, bool prisbaerende, bool afsluttet)
        {
            if (_workIncluded && Included(prisbaerende, afsluttet))
            {
                _generator.AddBuildingPartToWork(buildingpartName);
            }
        }

        public void LeaveBuildingPart() { }

        /// <summary>
        /// Writes and closes the spreadsheet; does nothing when no enterprise was visited.
        /// </summary>
        public void CloseSpreadSheetGenerator()
        {
            if (_generator != null)
            {
                _generator.Close();
            }
        }
    }
}
