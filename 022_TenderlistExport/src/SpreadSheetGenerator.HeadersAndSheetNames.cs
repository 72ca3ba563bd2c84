/*
 * Builds the per-page headers for the unit-price sheet and makes item names fit Excel's rules for
 * sheet tabs and cells. The header method writes one header and one static text block per page and
 * records each page's row data under the sheet's name. The name helpers replace reserved
 * characters and shorten long names. Shared flags and a dictionary keep each warning dialog from
 * repeating and map a long name to the same short name on every call.
 */
using System;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using System.Windows.Forms;
using DocumentFormat.OpenXml.Drawing;
using DW = DocumentFormat.OpenXml.Drawing.Wordprocessing;
using A = DocumentFormat.OpenXml.Drawing;


namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        #region Headers
        public void AddEnhedsprisHeaderAndStaticText()
        {
            // Nothing is written when the unit-price sheet was not generated.
            if (!EnhedsPrisGenerated)
            {
                return;
            }
            // Integer division gives the last page index at 20 entries per page. For example, 45
            // entries gives 2, so the loop writes pages 0, 1 and 2.
            UInt32Value totalMiscPages = _enhedsprisTotalNo / 20U ;
            for (int currentPageNo = 0; currentPageNo <= totalMiscPages; currentPageNo++)
            {
                // The last argument is the summed row offset of the header, static text and entry
                // rows.
                var pageRowData = AddHeader(_enhedsprisSheetData, _enhedsprisMergeCells, _entreprisenavn + " - Enhedspriser", currentPageNo, _headerRowNo + _enhedspriserStaticTextRowNo + _entriesRowNo);
                AddToPageNoDataContainer("Enhedspriser", pageRowData);
                AddEnhedspriserStaticText(_enhedsprisSheetData, _enhedsprisMergeCells, "Enhedspriser", "Enhedspriser", currentPageNo);
            }
        }
        #endregion
        private string SheetRefName(string itemName)
        {
            string validItemName = itemName;
            //Reserved characters for excel sheet name
            validItemName = validItemName.Replace("\\", "_");
            validItemName = validItemName.Replace("/", "_");
            validItemName = validItemName.Replace("?", "_");
            validItemName = validItemName.Replace("*", "_");

            if (!sheetReservedCharReplaced && !itemName.Equals(validItemName))
            {
                MessageBox.Show("Excel tillader ikke brug af tegnene \\ / ? og * på fanerne. Tegnet/tegnene er blevet erstattet med en _.", "Information!", MessageBoxButtons.OK);
                sheetReservedCharReplaced = true;
            }
            //Sheet names may be at most 31 characters long
            if (validItemName.Length > 31)
            {
                // Keys are names after character replacement. Reusing the stored name keeps
                // repeated calls consistent.
                if (truncatedSheetNames.ContainsKey(validItemName))
                {
                    validItemName = truncatedSheetNames[validItemName];
                }
                else
                {
                    string counter = (truncatedSheetNames.Count + 1).ToString();
                    // For example, the third truncation of a 40-character name keeps 30 characters
                    // plus "3", which gives exactly 31.
                    string truncatedSheetName = validItemName.Substring(0, 31 - counter.Length) + counter;
                    truncatedSheetNames.Add(validItemName, truncatedSheetName);
                    validItemName = truncatedSheetName;
                    // The count is 1 only right after the first new truncation, so the dialog
                    // shows once.
                    if (truncatedSheetNames.Count == 1)
                    {
                        MessageBox.Show("Excel tillader ikke mere end 31 karakterer på fanerne. Fanenavnet er derfor blevet forkortet.", "Information!", MessageBoxButtons.OK);
                    }
                }
            }
            return validItemName;
        }

        private string ReplaceReservedCharacters(string itemName)
        {
            string validItemName = itemName.Replace("'", "_");
            if (!plingReplaced && !itemName.Equals(validItemName))
            {
                MessageBox.Show("Excel tillader ikke brugen af tegnet ' i celler. Tegnet er blevet erstattet med en _.", "Information!", MessageBoxButtons.OK);
                plingReplaced = true;
            }
            return validItemName;
        }

    }
}
