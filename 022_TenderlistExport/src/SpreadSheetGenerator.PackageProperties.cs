/*
 * Stamps fixed author and timestamp metadata onto an Open XML package, turns base64 text into a
 * readable stream, declares a parameterless callback type, and defines a small record pairing a
 * sheet page number with a spreadsheet cell value.
 */
using System;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using DocumentFormat.OpenXml;
using Ap = DocumentFormat.OpenXml.ExtendedProperties;
using Vt = DocumentFormat.OpenXml.VariantTypes;
using P = DocumentFormat.OpenXml.CustomProperties;

namespace TenderlistExport
{
    public partial class SpreadSheetGenerator
    {
        /// <summary>
        /// Every value here is a constant, so each package gets identical core properties whatever
        /// the workbook holds.
        /// </summary>
        void SetPackageProperties(OpenXmlPackage document)
        {
            document.PackageProperties.Creator = "Alex Sample";
            // RoundtripKind keeps the trailing Z, so the parsed DateTime has Kind Utc instead of
            // being shifted to local time.
            document.PackageProperties.Created = System.Xml.XmlConvert.ToDateTime("2010-02-23T11:44:51Z", System.Xml.XmlDateTimeSerializationMode.RoundtripKind);
            document.PackageProperties.Modified = System.Xml.XmlConvert.ToDateTime("2010-02-25T13:26:00Z", System.Xml.XmlDateTimeSerializationMode.RoundtripKind);
            document.PackageProperties.LastModifiedBy = "Alex Sample";
            document.PackageProperties.LastPrinted = System.Xml.XmlConvert.ToDateTime("2010-02-25T13:25:56Z", System.Xml.XmlDateTimeSerializationMode.RoundtripKind);
        }

        // Binary Data Stream Methods
        private System.IO.Stream GetBinaryDataStream(string base64String)
        {
            // Malformed base64 throws FormatException; the returned stream starts at position zero
            // and the caller must dispose it.
            return new System.IO.MemoryStream(System.Convert.FromBase64String(base64String));
        }

        //Delegate declaration 
        private delegate void AddPart();
    }

    /// <summary>
    /// Holds the CellValue element itself rather than its text, so whoever keeps this record can
    /// change the shown number in place.
    /// </summary>
    internal class PageNoData
    {
        internal long sheetPageNo;
        internal CellValue pageNoCellValue;
        internal PageNoData(long sheetPageNo, CellValue pageNoCellValue)
        {
            this.sheetPageNo = sheetPageNo;
            this.pageNoCellValue = pageNoCellValue;
        }
    }
}
