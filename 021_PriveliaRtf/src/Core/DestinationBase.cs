/*
 * Provides the shared lifecycle for RTF destinations: start with a document state, receive text
 * and control words, then end and publish results. Control words and nested destination names are
 * routed through per-instance dictionaries that subclasses and callers fill in. On end, a subclass
 * prepares results, the OnResult callback reads them while ExtractingResults is true, and then the
 * subclass clears them. Instance lazily creates a reusable child destination and wires its result
 * callback once.
 */
using System.Collections.Generic;

namespace Privelia.Rtf.Core
{
    /// <summary>
    /// Base class for destinations. This handles bookkeeping of destination definitions and provides a semi-complete framework for implementing
    /// destinations.
    /// </summary>
    internal class DestinationBase : IRtfDestination
    {
        /// <summary>
        /// A typed null for use as a destination provider.
        /// </summary>
        public const DestinationProviderFunc NullDestination = null;

        private readonly ControlWordDictionary controlWordDictionary;
        private readonly DestinationDictionary destinationDictionary;
        private IRtfDocumentState documentState;
        /// <summary>
        /// True only while OnResult runs inside HandleEnd, so subclasses can tell when results are
        /// being read.
        /// </summary>
        private bool extractingResults = false;

        protected IRtfDocumentState DocumentState => documentState;
        protected bool ExtractingResults => extractingResults;
        public DestinationEventFunc OnStart { get; set; }
        public DestinationEventFunc OnResult { get; set; }
        public DestinationOnTextFunc OnText { get; set; }
        public Dictionary<string, ControlWordFunc> OnControlWord => controlWordDictionary.ControlWordHandlers;
        public Dictionary<string, DestinationProviderFunc> DestinationProvider => destinationDictionary.DestinationProviders;

        public DestinationBase()
        {
            this.controlWordDictionary = new ControlWordDictionary();
            this.destinationDictionary = new DestinationDictionary();
        }

        /// <summary>
        /// The state is stored before DestinationStart runs, so overrides can already read
        /// DocumentState. OnStart fires after the subclass has reset itself.
        /// </summary>
        public void HandleStart(IRtfDocumentState documentState)
        {
            this.documentState = documentState;
            DestinationStart();
            if (OnStart != null)
                OnStart();
        }

        public void HandleEnd()
        {
            DestinationPrepareResults();
            if (OnResult != null)
            {
                // The finally block resets the flag even if the callback throws. Results are
                // cleared only after the callback has read them.
                extractingResults = true;
                try
                {
                    OnResult();
                }
                finally
                {
                    extractingResults = false;
                }
            }
            DestinationClearResults();
        }

        /// <summary>
        /// The subclass decides the return value. OnText is called either way, whether or not the
        /// text was reported as handled.
        /// </summary>
        public bool HandleText(string text)
        {
            bool handled = DestinationText(text);
            if (OnText != null)
                OnText(text);
            return handled;
        }

        public bool HandleControlWord(string controlWord, int? param)
        {
            return controlWordDictionary.HandleControlWord(controlWord, param);
        }

        public bool HandleDestination(string destinationName, out IRtfDestination destinationObject)
        {
            return destinationDictionary.HandleDestination(destinationName, out destinationObject);
        }

        /// <summary>
        /// Creates the destination only when the reference is null. The handler is attached only on
        /// that first creation, so later calls with a different handler leave the existing one in
        /// place.
        /// </summary>
        public static T Instance<T>(ref T destination, DestinationEventFunc onResultHandler) where T : DestinationBase, new()
        {
            if (destination == null)
            {
                destination = new T();
                if (onResultHandler != null)
                    destination.OnResult += onResultHandler;
            }
            return destination;
        }

        protected virtual void DestinationStart()
        {
        }

        protected virtual void DestinationPrepareResults()
        {
        }

        protected virtual void DestinationClearResults()
        {
        }

        /// <summary>
        /// By default, text is reported as handled.
        /// </summary>
        protected virtual bool DestinationText(string text)
        {
            return true;
        }
    }
}
