using Velvotro;

namespace TenderList
{
    /// <summary>
    /// Raised on the event manager when the user asks to export a tender list; the subscriber runs
    /// the export with these settings.
    /// </summary>
    public class ExportStartRequestedEvent
    {
        private readonly TenderListExportSettings _printSettings;

        public ExportStartRequestedEvent(TenderListExportSettings printSettings)
        {
            _printSettings = printSettings;
        }

        public TenderListExportSettings PrintSettings
        {
            get { return _printSettings; }
        }
    }
}
