/*
 * Declares LogDelegate, a callback that receives one log message string.
 */
using Independentsoft.Office.Word;
using DocxXmlParser.Properties;
using Independentsoft.Office.Word.HeaderFooter;



namespace AlvaLor
{
    public delegate void LogDelegate(string message);
}
