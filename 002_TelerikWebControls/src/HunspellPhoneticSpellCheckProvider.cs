using System;
using System.Linq;
using System.Text;

namespace Telerik.WebControls
{
	/// <summary>
	/// Checks with Hunspell, and suggests the dictionary words whose Soundex code is the word's.
	/// </summary>
	public class HunspellPhoneticSpellCheckProvider : HunspellSpellCheckProvider
	{
		/// <summary>
		/// Creates a provider over the dictionaries of a folder.
		/// </summary>
		public HunspellPhoneticSpellCheckProvider(string dictionaryPath) : base(dictionaryPath)
		{
		}

		/// <summary>
		/// Gets the ten words that sound alike and are nearest in length.
		/// </summary>
		public override string[] GetSuggestions(ITextWord word)
		{
			string code = Soundex(word.Word);
			return this.Dictionary.RootWords.Where(root => Soundex(root) == code)
				.OrderBy(root => Math.Abs(root.Length - word.Word.Length)).Take(10).ToArray();
		}

		/// <summary>
		/// The first letter, then the digits of the consonant groups, four characters in all;
		/// for example "Robert" gives R163.
		/// </summary>
		internal static string Soundex(string word)
		{
			const string digits = "01230120022455012623010202";
			string upper = word.ToUpperInvariant();
			if (upper.Length == 0 || upper[0] < 'A' || upper[0] > 'Z')
				return upper;

			StringBuilder code = new StringBuilder().Append(upper[0]);
			char last = digits[upper[0] - 'A'];
			foreach (char letter in upper.Substring(1).Where(c => c >= 'A' && c <= 'Z'))
			{
				char digit = digits[letter - 'A'];
				if (digit != '0' && digit != last)
					code.Append(digit);
				// H and W do not part two letters of the same code.
				if (letter != 'H' && letter != 'W')
					last = digit;
			}
			return code.ToString().PadRight(4, '0').Substring(0, 4);
		}
	}
}
