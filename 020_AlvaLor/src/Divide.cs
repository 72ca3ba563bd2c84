using System.IO;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf;
using PdfSharpCore.Pdf.IO;

namespace com.rubypdf
{
    /// <summary>
    /// Divides the spreads of a PDF: a page wider than it is high (two A4 pages side by side)
    /// becomes two pages, its left half and its right half. Other pages are kept as they are.
    /// </summary>
    public class Divide
    {
        public static byte[] DividePdf(byte[] pdf)
        {
            PdfDocument input = PdfReader.Open(new MemoryStream(pdf), PdfDocumentOpenMode.Import);
            PdfDocument output = new PdfDocument();
            foreach (PdfPage page in input.Pages)
            {
                PdfRectangle box = page.MediaBox;
                if (box.Width <= box.Height)
                {
                    output.AddPage(page);
                    continue;
                }
                double middle = box.X1 + box.Width / 2;
                PdfPage left = output.AddPage(page);
                left.MediaBox = new PdfRectangle(new XPoint(box.X1, box.Y1), new XPoint(middle, box.Y2));
                PdfPage right = output.AddPage(page);
                right.MediaBox = new PdfRectangle(new XPoint(middle, box.Y1), new XPoint(box.X2, box.Y2));
            }
            using (MemoryStream result = new MemoryStream())
            {
                output.Save(result, false);
                return result.ToArray();
            }
        }
    }
}
