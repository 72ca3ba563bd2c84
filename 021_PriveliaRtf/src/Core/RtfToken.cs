using System.Globalization;

namespace Privelia.Rtf.Core
{
	/// <summary>
	/// A token read from an RTF stream.
	/// </summary>
	public struct RtfToken
	{
		private readonly RtfTokenType type;

		/// <summary>
		/// Gets the <see cref="RtfTokenType"/> of the token.
		/// </summary>
		public RtfTokenType Type { get { return type; } }

		private readonly string name;

		/// <summary>
		/// For tokens of type <see cref="RtfTokenType.Control"/> and <see cref="RtfTokenType.Text"/>, gets the name of the token.
		/// </summary>
		/// <value>For <see cref="RtfTokenType.Control"/> tokens, the name excluding the leading backslash.</value>
		public string Name { get { return name; } }

		private readonly int? parameter;

		/// <summary>
		/// For tokens of type <see cref="RtfTokenType.Control"/>, gets the parameter of the control word.
		/// </summary>
		/// <value>The parameter value, or <value>null</value> if there is no parameter.</value>
		public int? Parameter { get { return parameter; } }

		/// <summary>
		/// Constructs a new immutable instance of the <see cref="RtfToken"/> class.
		/// </summary>
		/// <param name="type">The <see cref="RtfTokenType"/> of this <see cref="RtfToken"/>.</param>
		public RtfToken(RtfTokenType type)
		{
			this.type = type;
			this.name = null;
			this.parameter = null;
		}

		/// <summary>
		/// Constructs a new immutable instance of the <see cref="RtfToken"/> class.
		/// </summary>
		/// <param name="type">The <see cref="RtfTokenType"/> of this <see cref="RtfToken"/>.</param>
		/// <param name="value">The value of the <see cref="RtfToken"/>.</param>
		/// <param name="param">The parameter of the <see cref="RtfToken"/>.</param>
		public RtfToken(RtfTokenType type, string value, int? param)
		{
			this.type = type;
			this.name = value;
			this.parameter = param;
		}

		/// <summary>
		/// Returns a string that represents the current token.
		/// </summary>
		/// <returns>A string representation of this token.</returns>
		public override string ToString()
		{
			// A token type not listed here returns null.
			switch (Type)
			{
				case RtfTokenType.Control:
					string result = @"\" + Name;

					// The \' control takes a hex byte as its parameter. It prints in lowercase
					// without padding, so 10 comes out as "\'a".
					if (Name == "'")
					{
						// Output hexadecimal value after \'
						if (Parameter != null)
							result += System.Convert.ToString(Parameter.Value, 16);
					}
					else
					{
						// Output decimal value after control character.
						if (Parameter != null)
							result += Parameter.Value.ToString(CultureInfo.InvariantCulture);
					}

					return result;

				case RtfTokenType.Text:
					// Long text is cut to its first 512 characters to keep the string short. No
					// marker is added to show it was cut.
					string text = Name.Length <= 512 ? Name : Name.Substring(0, 512);
					return "\"" + text + "\"";

				case RtfTokenType.GroupStart:
					return "{";

				case RtfTokenType.GroupEnd:
					return "}";

				case RtfTokenType.Eos:
					return "<Eos>";
			}

			return null;
		}
	}
}
