using System;
using Microsoft.Office.Interop.Word;
using System.Globalization;
using Telerik.WebControls;
using System.Web;

namespace Telerik.WebControls
{
	/// <summary>
	/// Represents a Word object for spell checking.
	/// </summary>
	internal class MicrosoftTextWord : ITextWord
	{
		/// <summary>
		/// Gets the range to be spell checked.
		/// </summary>
		internal Range Container
		{
			get
			{
				return container;
			}
		}

		/// <summary>
		/// Gets the HTML-encoded value of the container.
		/// </summary>
		public string HtmlWord
		{
			get
			{
				return HttpUtility.HtmlEncode(Word);
			}
		}

		/// <summary>
		/// The containing text.
		/// </summary>
		private Range container;

		/// <summary>
		/// The selected language.
		/// </summary>
		private string language;

		/// <summary>
		/// Constructor of the word.
		/// </summary>
		/// <param name="container"></param>
		/// <param name="languageName"></param>
		internal MicrosoftTextWord(Range container, string languageName)
		{
			this.container = container;
			this.language = languageName;
			// Tagging the range with the language here means every later check of this range uses
			// that language's dictionary.
			this.container.LanguageID = MicrosoftTextWord.GetLanguage(this.language);
		}

		/// <summary>
		/// Gets the Word equivalent of the given language.
		/// </summary>
		/// <param name="languageName"></param>
		/// <returns></returns>
		internal static WdLanguageID GetLanguage(string languageName)
		{
			CultureInfo ci = new CultureInfo(languageName);
			// The culture's LCID is parsed as a numeric string, so it must match a defined
			// WdLanguageID value; an unknown culture name throws in the CultureInfo constructor
			// and an LCID with no matching member throws in Enum.Parse.
			return (WdLanguageID)Enum.Parse(typeof(WdLanguageID), ci.LCID.ToString(), false);
		}

		/// <summary>
		/// Returns the value of the container
		/// </summary>
		public string Word
		{
			get
			{
				// Trimmed here, while Offset still reports the start of the untrimmed range.
				return this.container.Text.Trim();
			}
		}

		/// <summary>
		/// Returns the offset of the word.
		/// </summary>
		public int Offset
		{
			get
			{
				return this.container.Start;
			}
		}

		/// <summary>
		/// Checks if the word is started with an upper cased letter
		/// </summary>
		/// <returns>True/false</returns>
		public bool StartsWithUpper()
		{
			string word = this.container.Text;
			// Reads the untrimmed text, so leading whitespace makes this false; an empty range
			// throws on the index.
			return (word.ToUpper()[0] == word[0] && Char.IsLetter(word[0]));
		}

		/// <summary>
		/// Checks if the word is fully in uppercase
		/// </summary>
		/// <returns>True/false</returns>
		public bool AllUpper()
		{
			string word = this.container.Text;
			// Also true for text with no letters, such as digits or punctuation.
			return (word.ToUpper() == word);
		}

		/// <summary>
		/// Makes all the characters in the word uppercase.
		/// </summary>
		public void MakeUpper()
		{
			this.container.Text = this.container.Text.ToUpper();
		}
	}
}
