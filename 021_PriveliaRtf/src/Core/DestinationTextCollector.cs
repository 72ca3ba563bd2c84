/*
 * Gathers all text of an RTF group into one string: each start empties the builder, every chunk is
 * appended and reported as handled, and Text returns the joined result.
 */
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core
{
	internal class DestinationTextCollector : DestinationBase
	{
		private TextBuilder textBuilder;
		public string Text
		{
			get
			{
				return this.textBuilder.ToString();
			}
		}

		public DestinationTextCollector()
		{
			textBuilder = new TextBuilder();
		}

		protected override void DestinationStart()
		{
			textBuilder.Reset();
		}

		protected override bool DestinationText(string text)
		{
			textBuilder.Append(text);
			return true;
		}

		protected override void DestinationClearResults()
		{
			textBuilder.Cleanup();
		}
	}
}
