namespace Privelia.Rtf.Writing
{
	/// <summary>
	/// Helper class for writing pictures to RTF output.
	/// </summary>
	internal static class PictureWriter
	{
		/// <summary>
		/// Writes a picture and its properties to an RTF stream.
		/// </summary>
		/// <param name="rtf">The RTF output stream.</param>
		/// <param name="pictureBuffer">The actual picture binary.</param>
		/// <param name="pictureProperties">The properties of the picture.</param>
		public static void WriteTo(RtfWriteStream rtf, byte[] pictureBuffer, RtfPictureProperties pictureProperties)
		{
			WritePict(rtf, pictureBuffer, pictureProperties);
		}

		/// <summary>
		/// Writes the \pict group with the picture's properties and hex-encoded data.
		/// </summary>
		/// <param name="rtf">The RTF output stream.</param>
		/// <param name="pictureBuffer">The actual picture binary.</param>
		/// <param name="pictureProperties">The properties of the picture.</param>
		private static void WritePict(RtfWriteStream rtf, byte[] pictureBuffer, RtfPictureProperties pictureProperties)
		{
			// The order is fixed: picture type, size, goal size, scale, units per inch, then the
			// hex data. The data must come last, after every control word.
			rtf.WriteGroupStart("pict");

			// Write the type of the picture (\wmetafile, \pngblip, \jpegblip, etc!).
			if (pictureProperties.Type != null)
				WritePictureType(rtf, pictureProperties.Type.Value, pictureProperties.TypeEx);

			// Write the size of the picture if we have it.
			WriteIfNotNull(rtf, "picw", pictureProperties.Width);
			WriteIfNotNull(rtf, "pich", pictureProperties.Height);

			// Write the goal size of the picture if we have it.
			WriteIfNotNull(rtf, "picwgoal", pictureProperties.GoalWidth);
			WriteIfNotNull(rtf, "pichgoal", pictureProperties.GoalHeight);

			// Write the scale factor of the picture if we have it.
			WriteIfNotNull(rtf, "picscalex", pictureProperties.ScaleX);
			WriteIfNotNull(rtf, "picscaley", pictureProperties.ScaleY);

			// Write the units per inch of the picture if we have it.
			WriteIfNotNull(rtf, "blipupi", pictureProperties.UnitsPerInch);

			// Write the actual image.
			rtf.WriteASCIIText(Utils.HexConverting.BinToHex(pictureBuffer));

			// Close the picture itself.
			rtf.WriteGroupEnd();
		}

		/// <summary>
		/// Write a control word with a parameter for a non-null value.
		/// </summary>
		/// <param name="rtf">The rtf output stream.</param>
		/// <param name="controlWord">The word to write.</param>
		/// <param name="param">The parameter value, if any.</param>
		private static void WriteIfNotNull(RtfWriteStream rtf, string controlWord, int? param)
		{
			// A null value means the property was absent, so the word is left out rather than
			// written as zero.
			if (param != null)
				rtf.WriteControlWord(controlWord, param.Value);
		}

		/// <summary>
		/// Writes the control word for the picture type.
		/// </summary>
		/// <param name="rtf">The RTF output stream.</param>
		/// <param name="pictureType">The picture type.</param>
		/// <param name="pictureTypeEx">The extended picture type.</param>
		private static void WritePictureType(RtfWriteStream rtf, RtfPictureType pictureType, int? pictureTypeEx)
		{
			// Type may later have more parameters added.
			switch (pictureType)
			{
				case RtfPictureType.BMP:
					rtf.WriteControlWord("wbitmap");
					break;

				case RtfPictureType.DIB:
					rtf.WriteControlWord("dibitmap");
					break;

				case RtfPictureType.PNG:
					rtf.WriteControlWord("pngblip");
					break;

				case RtfPictureType.JPEG:
					rtf.WriteControlWord("jpegblip");
					break;

				case RtfPictureType.MAC:
					rtf.WriteControlWord("macpict");
					break;

				case RtfPictureType.EMF:
					rtf.WriteControlWord("emfblip");
					break;

				case RtfPictureType.OS2METAFILE:
					// Only the two metafile types carry a parameter. It is written only when the
					// parsed picture had one, so a parameterless word is kept as it was read.
					if (pictureTypeEx != null)
						rtf.WriteControlWord("pmmetafile", pictureTypeEx.Value);
					else
						rtf.WriteControlWord("pmmetafile");
					break;

				case RtfPictureType.WMF:
					if (pictureTypeEx != null)
						rtf.WriteControlWord("wmetafile", pictureTypeEx.Value);
					else
						rtf.WriteControlWord("wmetafile");
					break;
			}
		}
	}
}
