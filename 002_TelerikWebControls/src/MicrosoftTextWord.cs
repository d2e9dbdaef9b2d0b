/*
 * Wraps one word range of a Word document so the spell checker can read its text, position and
 * letter case, and tags that range with a language. The constructor turns a culture name into a
 * Word language identifier through GetLanguage and assigns it to the range, so Word proofs that
 * word in that language. Word and HtmlWord trim the surrounding whitespace, while StartsWithUpper,
 * AllUpper and MakeUpper work on the raw range text.
 */
using Microsoft.Office.Interop.Word;
using System;
using System.Globalization;
using Word = Microsoft.Office.Interop.Word;

namespace Telerik.WebControls
{
	/// <summary>
	/// Represents a Word in Microsoft Word.
	/// </summary>
	internal class MicrosoftTextWord : ITextWord
	{
		/// <summary>
		/// Creates a new instance of the MicrosoftTextWord class using the specified range and language.
		/// </summary>
		/// <param name="container">The MsWord range structure containing the Word.</param>
		/// <param name="languageName"></param>
		internal MicrosoftTextWord(Range container, string languageName)
		{
			this.container = container;
			this.language = languageName;
			// Setting LanguageID here means every wrap of a range retags it, so the language
			// passed in wins over whatever the range carried before.
			this.container.LanguageID = GetLanguage(this.language);
		}

		/// <summary>
		/// Gets the appropriate Word.WdLanguageID value for a specified language.
		/// </summary>
		/// <param name="languageName"></param>
		/// <returns></returns>
		internal static WdLanguageID GetLanguage(string languageName)
		{
			// An unknown culture name makes the CultureInfo constructor throw, so a bad Language
			// value fails on the first word that is wrapped.
			CultureInfo culture = new CultureInfo(languageName);

			// The LCID is parsed as a numeric string, and Enum.Parse maps it to the enum value
			// with the same number; for example "en-US" gives LCID 1033 and so WdLanguageID 1033.
			return (WdLanguageID)Enum.Parse(typeof(WdLanguageID), culture.LCID.ToString(), false);
		}

		/// <summary>
		/// Gets the MsWord range structure containing the Word.
		/// </summary>
		internal Word.Range Container
		{
			get
			{
				return this.container;
			}
		}

		#region ITextWord Members

		/// <summary>
		/// Gets the plain text Word.
		/// </summary>
		public string Word
		{
			get
			{
				// Trim drops the whitespace a word range can carry, so a range holding "cat "
				// compares as "cat".
				return this.container.Text.Trim();
			}
		}

		/// <summary>
		/// Gets the Word encoded for html.
		/// </summary>
		public string HtmlWord
		{
			get
			{
				return System.Web.HttpUtility.HtmlEncode(this.Word);
			}
		}

		/// <summary>
		/// Gets the index of the first letter of the Word in the container.
		/// </summary>
		public int Offset
		{
			get
			{
				return this.container.Start;
			}
		}

		/// <summary>
		/// Determines whether the Word starts with an upper letter.
		/// </summary>
		/// <returns>true if the Word starts with an upper case letter; otherwise, false.</returns>
		public bool StartsWithUpper()
		{
			string word = this.container.Text;
			// Comparing the first character with its upper case form tests its case, and IsLetter
			// is needed because digits and punctuation are unchanged by ToUpper; for example "7th"
			// would otherwise count as capitalised.
			return word.ToUpper()[0] == word[0] && Char.IsLetter(word[0]);
		}

		/// <summary>
		/// Determines whether all letters in the word are upper.
		/// </summary>
		/// <returns>true if all characters in the Word are upper; otherwise, false.</returns>
		public bool AllUpper()
		{
			string word = this.container.Text;
			// The untrimmed text is compared, and characters without case pass unchanged, so "NASA
			// " and also "42" both count as all upper.
			return word.ToUpper() == word;
		}

		/// <summary>
		/// Makes all the characters in the word upper case.
		/// </summary>
		public void MakeUpper()
		{
			// Assigning through the range changes the text in the underlying document itself.
			this.container.Text = this.container.Text.ToUpper();
		}
		#endregion

		private Word.Range container;

		private string language;
	}
}
