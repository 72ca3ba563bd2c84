using System.Collections.Generic;

namespace Privelia.Rtf.Core
{
//	Collects RTF table row settings.
internal sealed class RowParamsCollector
    {
    private readonly ControlWordDictionary controlWordDictionary;
    private bool? lastRow;
    private int? gapHalfTwips;

    private int currentCell;
    private int previousCellBoundary;
    private List<CellParamsInfo> cells;
    private int? cellWidth;
    private int? cellWidthUnits;

	//	Handlers for the control words.
    private Dictionary<string, ControlWordFunc> OnControlWord
		{
		get { return this.controlWordDictionary.ControlWordHandlers; }
		}

	public bool LastRow
		{
		get { return lastRow ?? false; }
		}
		
    public RowParamsCollector()
        {
        this.controlWordDictionary = new ControlWordDictionary();
        // Starting a row definition discards any cells and row settings gathered for the previous
        // row.
        this.OnControlWord["trowd"] = RowDefaults;
        this.OnControlWord["lastrow"] = delegate(int? param)
			{
			this.lastRow = true;
			};
        this.OnControlWord["trgaph"] = delegate(int? param)
			{
			this.gapHalfTwips = param;
			};
        this.OnControlWord["clwWidth"] = delegate(int? param)
			{
			this.cellWidth = param;
			};
        this.OnControlWord["clftsWidth"] = delegate(int? param)
			{
			this.cellWidthUnits = param;
			};
        this.OnControlWord["cellx"] = OnCellX;
		}

    // use this after construction, in order to establish defaults
    public void SetRowDefaults()
        {
        RowDefaults(null);
        }

    // Call this to handle a control word.
    // It returns true if the control word was recognised and handled, false if not.
    public bool HandleControlWord(string controlWord, int? param)
        {
        return this.controlWordDictionary.HandleControlWord(controlWord, param);
        }

    // Call this to get the result once a destination closes.
    public RowParamsInfo GetRowProperties()
        {
        // The cell list is wrapped without copying, so a later \cellx on this collector still
        // shows through the returned value until \trowd replaces the list.
        RowParamsInfo result = new RowParamsInfo
            (
            this.LastRow,
            this.gapHalfTwips,
            new System.Collections.ObjectModel.ReadOnlyCollection<CellParamsInfo>(this.cells)
            );
        return result;
        }

    //	Defaul all of this collectors settings.
		private void RowDefaults(int? param)
        {
        this.lastRow = null;
        this.gapHalfTwips = null;
        this.cells = new List<CellParamsInfo>(); 
        this.currentCell = 0;
        this.previousCellBoundary = 0;
        this.cellWidth = null;
        this.cellWidthUnits = null;
        }

    // Add the info for the current cell to cells and increment currentCell.  Reset temporary 
	// info about cell width until encountering the next row settings.
    private void OnCellX(int? cellBoundary)
        {
        // Width is derived from successive right boundaries; for example, boundaries 1000 then
        // 2500 give widths 1000 and 1500.
        int? width;
        if (cellBoundary != null)
            {
            width = cellBoundary.Value - previousCellBoundary;
            // A boundary less than the previous one gives width 0 instead of a negative width.
            if (width < 0)
                {
                width = 0;
                }
            }
        else
            {
            width = null;
            }
        // A \cellx without a value keeps the previous boundary, so the next cell is measured from
        // the last known one.
        if (cellBoundary != null)
            {
            this.previousCellBoundary = cellBoundary.Value;
            }
        this.cells.Add(new CellParamsInfo(width));
        this.currentCell++;
        // \clwWidth and \clftsWidth apply only to the cell that the next \cellx closes.
        this.cellWidth = null;
        this.cellWidthUnits = null;
        }

    }

}
