using System.Collections.Generic;

namespace Privelia.Rtf.Core
{
	/// <summary>
	/// A class for processing RTF control words and picking the correct delegates to handle them.
	/// </summary>
	internal sealed class ControlWordDictionary
	{
		/// <summary>
		/// A map from control words to control word handlers.
		/// </summary>
		private readonly Dictionary<string, ControlWordFunc> controlWordHandlers;

		/// <summary>
		/// Callers fill this map directly; HandleControlWord only reads it.
		/// </summary>
		public Dictionary<string, ControlWordFunc> ControlWordHandlers { get { return controlWordHandlers; } }

		/// <summary>
		/// Constructs a new instance of the <see cref="ControlWordDictionary"/> class.
		/// </summary>
		public ControlWordDictionary()
		{
			controlWordHandlers = new Dictionary<string, ControlWordFunc>();
		}

		/// <summary>
		/// Converts the control word and parameter from an encoded form into the items in the RTF stream,
		/// calling user-provided functors to override the current encoding.
		/// </summary>
		/// <param name="controlWord">The name of the control word to handle.</param>
		/// <param name="param">The parameter of the control word, if any.</param>
		/// <returns>True if the control word was handled, false if not.</returns>
		public bool HandleControlWord(string controlWord, int? param)
		{
			// Look up the handler for the control word.
			ControlWordFunc controlWordResolverDelegate;
			// Control-word names are matched exactly, with the default case-sensitive string
			// comparer.
			if (controlWordHandlers.TryGetValue(controlWord, out controlWordResolverDelegate))
			{
				// The parameter is passed through as it is, null included when the word had no
				// number.
				controlWordResolverDelegate(param);
				return true;
			}
			else
			{
				// Unknown words are left to the caller; nothing is thrown.
				return false;
			}
		}
	}
}
