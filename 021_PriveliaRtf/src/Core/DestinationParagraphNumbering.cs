/*
 * Collects the settings of one paragraph-numbering group from its control words and its nested
 * before- and after-text destinations. Each start clears the collected values. The values can then
 * be read back as a single snapshot through Params.
 */
namespace Privelia.Rtf.Core
{
    /// <summary>
    /// Destination for paragraph numbering: the \pn destination, \pnlvl control words
    /// </summary>
    internal sealed class DestinationParagraphNumbering : DestinationBase
    {
        private NumberingStyle? style;
        private int? indent;
        private int? fontIndex;
        private int? fontSize;
        private int? startAt;
        private string textBefore;
        private string textAfter;

        private DestinationTextCollector destinationTextBefore;
        private DestinationTextCollector destinationTextAfter;

        /// <summary>
        /// Builds a new snapshot on each read. A null field means the group did not set that value.
        /// </summary>
        public NumberingParamsInfo Params
        {
            get { return new NumberingParamsInfo(style, indent, fontIndex, fontSize, startAt, textBefore, textAfter); }
        }


        public DestinationParagraphNumbering()
        {
            OnControlWord["pnlvlblt"] = (param) => style = NumberingStyle.Bullet;
            OnControlWord["pnlvlcont"] = (param) => style = NumberingStyle.SkipNumbering;
            OnControlWord["pnucltr"] = (param) => style = NumberingStyle.AlphabeticalUppercase;
            OnControlWord["pnlcltr"] = (param) => style = NumberingStyle.AlphabeticalLowercase;
            // The parameter is stored as received, so a control word without a number leaves the
            // value null.
            OnControlWord["pnf"] = (param) => fontIndex = param;
            OnControlWord["pnfs"] = (param) => fontSize = param;
            OnControlWord["pnindent"] = (param) => indent = param;
            OnControlWord["pnstart"] = (param) => startAt = param;

            // The text collector is created on first use and then reused for later groups. When it
            // ends, its collected Text is copied into textBefore.
            DestinationProvider["pntxtb"] = () =>
                DestinationBase.Instance(ref destinationTextBefore, () =>
                    textBefore = destinationTextBefore.Text);

            DestinationProvider["pntxta"] = () =>
                DestinationBase.Instance(ref destinationTextAfter, () =>
                    textAfter = destinationTextAfter.Text);
        }

        /// <summary>
        /// This reset keeps values from a previous numbering group from carrying over. The two
        /// nested collectors are kept, and their text is replaced only when they end again.
        /// </summary>
        protected override void DestinationStart()
        {
            style = null;
            indent = null;
            fontIndex = null;
            fontSize = null;
            startAt = null;
            textBefore = null;
            textAfter = null;
        }
    }
}
