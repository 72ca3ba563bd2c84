using System.Collections.Generic;

namespace Privelia.Rtf.Core
{
	/// <summary>
	/// A class for processing RTF destination words and picking the correct delegates to handle them.
	/// </summary>
	internal sealed class DestinationDictionary
	{
		/// <summary>
		/// A map from destination limiter characters to destination object providers.
		/// </summary>
		private readonly Dictionary<string, DestinationProviderFunc> destinationProviders;

		/// <summary>
		/// Callers register providers here. A key mapped to null still counts as known.
		/// </summary>
		public Dictionary<string, DestinationProviderFunc> DestinationProviders { get { return destinationProviders; } }

		/// <summary>
		/// Constructs a new instance of the <see cref="DestinationDictionary"/> class.
		/// </summary>
		public DestinationDictionary()
		{
			destinationProviders = new Dictionary<string, DestinationProviderFunc>();
		}

		/// <summary>
		/// Converts the control word from an encoded form into a RTF destination object handler,
		/// calling user-provided functors to override the default destination processors.
		/// It may also signal that then RTF stream should be fast-forwarded to skip this entire group.
		/// </summary>
		/// <param name="destinationName">The name of the destination.</param>
		/// <param name="destinationObject">The destination object used to handle subsequent text, returned as an output parameter.</param>
		/// <returns>True if the destination was handled, false if not.</returns>
		public bool HandleDestination(string destinationName, out IRtfDestination destinationObject)
		{
			// Look up the provider for the destination.
			DestinationProviderFunc destinationProviderDelegate;
			// The return value tells whether the name is known, not whether a handler object came
			// back. A null object with true means a known destination with nothing to process.
			if (destinationProviders.TryGetValue(destinationName, out destinationProviderDelegate))
			{
				// A null provider means the destination is known but has no handler object.
				destinationObject = destinationProviderDelegate != null ? destinationProviderDelegate() : null;
				return true;
			}
			else
			{
				// Unknown destinations should be reported if necessary, and will be Ignored by the caller.
				destinationObject = null;
				// Both outcomes set the out value, so callers can always read it.
				return false;
			}
		}
	}
}
