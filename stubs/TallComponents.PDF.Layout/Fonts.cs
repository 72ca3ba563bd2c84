// A stand-in for TallComponents' PDF layout library, written for this project: a TrueType font
// given by its file path, measured and embedded through PdfSharpCore.
using System;
using System.Collections.Generic;
using System.IO;
using PdfSharpCore.Drawing;
using PdfSharpCore.Fonts;

namespace TallComponents.PDF.Layout.Fonts
{
    public class Font
    {
        // Fonts a layout names that this machine lacks, and the font from Debian's fonts-dejavu-core
        // that stands in for each (the program asks for Verdana and Verdana Bold).
        static readonly Dictionary<string, string> substitutes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "Verdana", "DejaVuSans.ttf" },
            { "Verdanab", "DejaVuSans-Bold.ttf" },
            { "Symbol", "DejaVuSans.ttf" },
        };
        static readonly string[] fontFolders = { Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts/truetype/dejavu", "/usr/share/fonts" };

        public string Path = "";

        public static Font Symbol { get { Font font = new Font(); font.Path = "Symbol.ttf"; return font; } }

        /// <summary>The width of the text at size 1.</summary>
        public double CalculateLength(string text)
        {
            if (string.IsNullOrEmpty(text)) return 0;
            return Measure.MeasureString(text, GetXFont(100, false, false)).Width / 100.0;
        }

        /// <summary>The line height at size 1.</summary>
        public double Height
        {
            get { return GetXFont(100, false, false).GetHeight() / 100.0; }
        }

        static XGraphics measure;
        internal static XGraphics Measure
        {
            get
            {
                if (measure == null)
                    measure = XGraphics.CreateMeasureContext(new XSize(2000, 2000), XGraphicsUnit.Point, XPageDirection.Downwards);
                return measure;
            }
        }

        static readonly Dictionary<string, XFont> cache = new Dictionary<string, XFont>();

        internal XFont GetXFont(double size, bool bold, bool italic, bool underline = false, bool strikeout = false)
        {
            FileResolver.Install();
            XFontStyle style = (bold ? XFontStyle.Bold : 0) | (italic ? XFontStyle.Italic : 0) | (underline ? XFontStyle.Underline : 0) | (strikeout ? XFontStyle.Strikeout : 0);
            string path = FilePath;
            string key = path + "|" + size + "|" + (int)style;
            XFont font;
            if (!cache.TryGetValue(key, out font))
            {
                font = new XFont(path, size <= 0 ? 1 : size, style);
                cache[key] = font;
            }
            return font;
        }

        static readonly Dictionary<string, string> resolved = new Dictionary<string, string>();

        /// <summary>The font file: the path as given where it exists, else a font of this machine by the same file name or its stand-in.</summary>
        internal string FilePath
        {
            get
            {
                string file;
                if (!resolved.TryGetValue(Path ?? "", out file))
                    resolved[Path ?? ""] = file = FindFile();
                return file;
            }
        }

        string FindFile()
        {
            string path = (Path ?? "").Replace('\\', System.IO.Path.DirectorySeparatorChar);
            if (File.Exists(path)) return System.IO.Path.GetFullPath(path);
            string name = System.IO.Path.GetFileNameWithoutExtension(path);
            string substitute;
            string[] candidates = substitutes.TryGetValue(name, out substitute)
                ? new[] { System.IO.Path.GetFileName(path), substitute }
                : new[] { System.IO.Path.GetFileName(path), "DejaVuSans.ttf" };
            foreach (string candidate in candidates)
                foreach (string folder in fontFolders)
                    if (folder.Length > 0 && candidate.Length > 0 && File.Exists(System.IO.Path.Combine(folder, candidate)))
                        return System.IO.Path.Combine(folder, candidate);
            throw new FileNotFoundException("Font not found: " + Path);
        }
    }

    /// <summary>Hands PdfSharpCore the font file whose path is the family name.</summary>
    internal class FileResolver : IFontResolver
    {
        static bool installed;

        internal static void Install()
        {
            if (installed) return;
            GlobalFontSettings.FontResolver = new FileResolver();
            installed = true;
        }

        public string DefaultFontName { get { return "DejaVuSans"; } }

        public byte[] GetFont(string faceName) { return File.ReadAllBytes(faceName); }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic)
        {
            bool fileIsBold = System.IO.Path.GetFileName(familyName).ToLowerInvariant().Contains("bold");
            return new FontResolverInfo(familyName, isBold && !fileIsBold, isItalic);
        }
    }
}
