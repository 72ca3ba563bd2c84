using System;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core
{
	/// <summary>
	/// A class for storing picture bytes parsed from an RTF stream.
	/// </summary>
	/// <remarks>
	/// Picture data is binary data encoded as an ASCII hexadecimal string. EMF, and PICT bitmaps mayalso
	/// be binary, or encoded as an ASCII hex string too. PICT can also take the form of a QuickDraw drawing.
	/// Windows Metafile data is a binary WMF data stream, this time preceded by a 16 byte header.
	/// </remarks>
	internal sealed class DestinationPicture : DestinationBase
	{
		/// <summary>
		/// The picture itself, decoded from its ASCII hexadecimal form.
		/// </summary>
		private byte[] buffer;

		/// <summary>
		/// The format of the picture.
		/// </summary>
		private RtfPictureType? type;

		/// <summary>
		/// The format of the picture (extended).
		/// </summary>
		private int? typeEx;

		/// <summary>
		/// The width in twips.
		/// </summary>
		private int? width;

		/// <summary>
		/// The height in twips.
		/// </summary>
		private int? height;

		/// <summary>
		/// The wanted width in twips.
		/// </summary>
		private int? goalWidth;

		/// <summary>
		/// The wanted height in twips.
		/// </summary>
		private int? goalHeight;

		/// <summary>
		/// The horizontal scale.
		/// </summary>
		private int? scaleX;

		/// <summary>
		/// The vertical scale.
		/// </summary>
		private int? scaleY;

		/// <summary>
		/// The units per inch of the picture.
		/// </summary>
		private int? unitsPerInch;

		/// <summary>
		/// Gets a <see cref="Byte"/> array containing the raw <see cref="RtfPictureType"/> data.
		/// </summary>
		public byte[] PictureBuffer { get { return buffer; } }

		/// <summary>
		/// Gets the properties of the picture.
		/// </summary>
		public RtfPictureProperties PictureProperties
		{
			// A new properties object is built on each read from the values parsed so far.
			get
			{
				return new RtfPictureProperties
					(
						type,
						typeEx,
						width,
						height,
						goalWidth,
						goalHeight,
						scaleX,
						scaleY,
						unitsPerInch
					);
			}
		}

		public DestinationPicture()
		{
			// Add picture types.
			AddPictureTypeHandlers();

			OnControlWord["picw"] = delegate(int? param) { width = param; };
			OnControlWord["pich"] = delegate(int? param) { height = param; };
			OnControlWord["picwgoal"] = delegate(int? param) { goalWidth = param; };
			OnControlWord["pichgoal"] = delegate(int? param) { goalHeight = param; };
			OnControlWord["picscalex"] = delegate(int? param) { scaleX = param; };
			OnControlWord["picscaley"] = delegate(int? param) { scaleY = param; };
			OnControlWord["blipupi"] = delegate(int? param) { unitsPerInch = param; };
		}

		private void AddPictureTypeHandlers()
		{
			OnControlWord["emfblip"] = delegate(int? param) { type = RtfPictureType.EMF; };
			OnControlWord["pngblip"] = delegate(int? param) { type = RtfPictureType.PNG; };
			OnControlWord["jpegblip"] = delegate(int? param) { type = RtfPictureType.JPEG; };
			OnControlWord["dibitmap"] = delegate(int? param) { type = RtfPictureType.DIB; };
			OnControlWord["wbitmap"] = delegate(int? param) { type = RtfPictureType.BMP; };
			OnControlWord["macpict"] = delegate(int? param) { type = RtfPictureType.MAC; };
			// Only the metafile types keep their parameter as the extended type. The other type
			// words ignore it and leave typeEx from any earlier word.
			OnControlWord["wmetafile"] = delegate(int? param) { type = RtfPictureType.WMF; typeEx = param; };
			OnControlWord["pmmetafile"] = delegate(int? param) { type = RtfPictureType.OS2METAFILE; typeEx = param; };
		}

		/// <summary>
		/// Resets every property so nothing carries over from a previous picture.
		/// </summary>
		protected override void DestinationStart()
		{
			buffer = null;
			type = null;
			typeEx = null;
			width = null;
			height = null;
			goalWidth = null;
			goalHeight = null;
			scaleX = null;
			scaleY = null;
			unitsPerInch = null;
		}

		protected override bool DestinationText(string text)
		{
			// Each text token replaces the buffer instead of adding to it, so only the last hex
			// run in the group is kept.
			buffer = HexConverting.HexToBin(text);
			return true;
		}

		protected override void DestinationClearResults()
		{
			buffer = null;
		}
	}
}
