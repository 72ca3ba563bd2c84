/*
 * Handles an RTF field group by routing its two nested destinations. The instruction text is
 * collected and parsed when its group ends. The result group is either collected as hyperlink text
 * or handed to a shared transparent destination. A field is a hyperlink only when its first
 * instruction parameter is HYPERLINK and at least one more parameter follows. The result provider
 * checks the link type, so the instruction group must be finished before the result group opens.
 */
using System;
using System.Drawing.Imaging;
using System.Linq;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core
{
	internal sealed class DestinationField : DestinationBase
	{
		#region Helper Types
		public enum FieldTypeEnum
		{
			None,
			HYPERLINK
		}

		public enum HyperlinkType
		{
			None = 0,
			Bookmark = 1,
			URL = 2
		}
		#endregion

		#region Instance Variables
		private DestinationTextCollector destinationInstructions;
		private DestinationTextCollector destinationRsltText;

		private string fieldInstructions;

		private FieldTypeEnum fieldType;
		private string fieldTypeString;

		private HyperlinkType hyperlinkType;
		private string hyperlink;
		private string hyperlinkScreenTip;
		private string hyperlinkTarget;
		/// <summary>
		/// DestinationStart sets this so that only the first result text chunk captures formatting.
		/// </summary>
		private bool firstHyperlinkTextChunk;
		private CVCharFormattingInfo cvCharFormatting;
		private string hyperlinkText;
		#endregion

		#region Properties
		public HyperlinkType LinkType
		{
			get 
			{
				return this.hyperlinkType;
			}
		}

		public string Hyperlink
		{
			get
			{
				return this.hyperlink;
			}
		}

		public string HyperlinkText
		{
			get
			{
				return this.hyperlinkText;
			}
		}

		public CVCharFormattingInfo CVCharFormatting
		{
			get
			{
				return this.cvCharFormatting;
			}
		}
		#endregion

		public DestinationField()
		{
			// Instruction text goes to a text collector, and OnDestinationInstructionsResult
			// parses that collector's result.
			DestinationProvider["fldinst"] = () => Instance<DestinationTextCollector>(ref destinationInstructions, OnDestinationInstructionsResult);
			DestinationProvider["fldrslt"] = DestinationRsltProvider;
		}

		#region Event - Delegate implementation
		protected override bool DestinationText(string text)
		{
			// not required, because our nested destinations are simple text collectors
			return false;
		}

		/// <summary>
		/// At the start of each field, resets the field type, link type and link target, and
		/// re-arms formatting capture.
		/// </summary>
		protected override void DestinationStart()
		{
			fieldTypeString = null;
			fieldInstructions = null;
			fieldType = FieldTypeEnum.None;

			firstHyperlinkTextChunk = true;
			hyperlinkType = HyperlinkType.None;
			hyperlink = null;
		}

		protected override void DestinationClearResults()
		{
			hyperlink = null;
		}
		#endregion

		#region Helper Methods
		private void OnDestinationInstructionsResult()
		{
			fieldInstructions = destinationInstructions.Text;
			// Example: the parameters HYPERLINK, \l, Intro give a Bookmark link to Intro. The
			// parameters HYPERLINK, \o, tip, page give a URL link to page, with tip stored as the
			// screen tip.
			var paramList = fieldInstructions.ParamSplit().ToArray();
			if (paramList.Length > 1)
			{
				fieldTypeString = paramList[0];
				fieldType = (fieldTypeString == "HYPERLINK") ? FieldTypeEnum.HYPERLINK : FieldTypeEnum.None;
				if (fieldType == FieldTypeEnum.HYPERLINK)
				{
					try
					{
						// \l, \o and \t each consume the parameter that follows. \m and \n are
						// skipped. Any other parameter replaces hyperlink, so the last plain one
						// wins. A switch with no parameter after it makes ++i run past the end and
						// raises IndexOutOfRangeException.
						for (int i = 1; i < paramList.Length; ++i)
						{
							if (paramList[i] == "\\l")
							{
								hyperlinkType = HyperlinkType.Bookmark;
								hyperlink = paramList[++i];
							}
							else if (paramList[i] == "\\o")
							{
								hyperlinkScreenTip = paramList[++i];
							}
							else if (paramList[i] == "\\t")
							{
								hyperlinkTarget = paramList[++i];
							}
							else if (paramList[i] != "\\m" && paramList[i] != "\\n")
							{
								hyperlink = paramList[i];
							}
						}

						// determine link type: URL or bookmark
						if (hyperlinkType != HyperlinkType.Bookmark && hyperlink != null)
						{
							// A target that is not a bookmark becomes a URL, and each doubled
							// backslash in it is collapsed to a single one.
							hyperlinkType = HyperlinkType.URL;

							// remove any unnecessary escaping
							hyperlink = hyperlink.Replace("\\\\", "\\");
						}
					}
					catch (IndexOutOfRangeException)
					{
						// A switch missing its value leaves the field with no link type, so its
						// result group is not collected.
						hyperlinkType = HyperlinkType.None;
					}
				}
			}
		}

		private IRtfDestination DestinationRsltProvider()
		{
			IRtfDestination destination;
			// Only URL links collect result text. Bookmarks and fields that are not hyperlinks get
			// the shared DestinationTransparent instance.
			if (hyperlinkType == HyperlinkType.URL)
			{
				// The collector is built once and reused for later URL fields. Its OnResult stores
				// the collected text in hyperlinkText.
				if (destinationRsltText == null)
				{
					destinationRsltText = new DestinationTextCollector();
					destinationRsltText.OnText = OnRsltText;
					destinationRsltText.OnResult = () => {
						hyperlinkText = destinationRsltText.Text;
					};
				}
				destination = destinationRsltText;
			}
			else
			{
				destination = DestinationTransparent.StaticInstance;
			}
			return destination;
		}

		private void OnRsltText(string text)
		{
			// Formatting is sampled from DocumentState at the first chunk only, so a link whose
			// text changes style part-way keeps the style it started with.
			if (firstHyperlinkTextChunk)
			{
				firstHyperlinkTextChunk = false;
				cvCharFormatting = new CVCharFormattingInfo(DocumentState);
			}
		}
		#endregion
	}
}
