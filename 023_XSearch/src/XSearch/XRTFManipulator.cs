using System.IO;

namespace XSearch
{
    /// <summary>
    /// Extends the XRTFProcessor class
    /// </summary>
    public sealed class XRTFManipulator : XRTFProcessor
    {
        /// <summary>
        /// Default constructor
        /// </summary>
        public XRTFManipulator()
        {

        }

        /// <summary>
        /// Constructor taking a path and a data context
        /// </summary>
        /// <param name="path">Path</param>
        /// <param name="db">DataContext</param>
        public XRTFManipulator(string path, System.Data.Linq.DataContext db) : base(path, db)
        {
        }
    }
}
