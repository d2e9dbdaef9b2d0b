using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace Telerik.WebControls
{
	/// <summary>
	/// Checks a text word by word through a spell check provider and lists its errors.
	/// </summary>
	public class SpellChecker : IDisposable
	{
		/// <summary>
		/// Creates a checker over the dictionaries of a folder.
		/// </summary>
		/// <param name="dictionaryPath">The physical folder that holds &lt;Language&gt;.dic and .aff.</param>
		public SpellChecker(string dictionaryPath)
		{
			this.dictionaryPath = dictionaryPath;
		}

		/// <summary>
		/// Gets or sets the text to check.
		/// </summary>
		public string Text
		{
			get
			{
				return this.text;
			}
			set
			{
				this.text = value;
			}
		}

		/// <summary>
		/// Gets or sets the language of the text.
		/// </summary>
		public string Language
		{
			get
			{
				return this.language;
			}
			set
			{
				this.language = value;
			}
		}

		/// <summary>
		/// Gets or sets the provider that checks the words.
		/// </summary>
		public SpellCheckProvider SpellCheckProvider
		{
			get
			{
				return this.spellCheckProvider;
			}
			set
			{
				this.spellCheckProvider = value;
			}
		}

		/// <summary>
		/// Gets or sets the fragments of the text that are not checked.
		/// </summary>
		public FragmentIgnoreOptions FragmentIgnoreOptions
		{
			get
			{
				return this.fragmentIgnoreOptions;
			}
			set
			{
				this.fragmentIgnoreOptions = value;
			}
		}

		/// <summary>
		/// Gets or sets the source of the custom words, which are accepted.
		/// </summary>
		public ICustomDictionarySource CustomDictionarySource
		{
			get
			{
				return this.customDictionarySource;
			}
			set
			{
				this.customDictionarySource = value;
			}
		}

		/// <summary>
		/// Gets the errors of the text, each with its word, offset and suggestions.
		/// </summary>
		public SpellCheckErrors Errors
		{
			get
			{
				this.Dispose();
				this.provider = this.SpellCheckProvider == SpellCheckProvider.HunspellPhoneticWord
					? new HunspellPhoneticSpellCheckProvider(this.dictionaryPath)
					: new HunspellSpellCheckProvider(this.dictionaryPath);
				this.provider.Language = this.Language;
				this.provider.Text = this.Text;

				HashSet<string> customWords = new HashSet<string>();
				for (string word = this.ReadCustomWord(); word != null; word = this.ReadCustomWord())
					customWords.Add(word);
				Match[] emails = (this.FragmentIgnoreOptions & FragmentIgnoreOptions.EmailAddresses) == 0
					? new Match[0]
					: Regex.Matches(this.Text, @"[\w.+-]+@[\w-]+(?:\.[\w-]+)+").Cast<Match>().ToArray();

				SpellCheckErrors errors = new SpellCheckErrors();
				// The first word's predecessor is an empty word, so no provider is handed null.
				ITextWord previous = new HunspellTextWord(string.Empty, 0);
				for (int i = 0; i < this.provider.WordCount; i++)
				{
					ITextWord current = this.provider.GetWord(i);
					bool inEmail = emails.Any(email => current.Offset >= email.Index && current.Offset < email.Index + email.Length);
					if (!customWords.Contains(current.Word) && !inEmail && !this.provider.CheckWord(current, previous))
					{
						SpellCheckError error = new SpellCheckError();
						error.MistakenWord = current.Word;
						error.OffsetInText = current.Offset;
						error.Suggestions = this.provider.GetSuggestions(current);
						errors.Add(error);
					}
					previous = current;
				}
				return errors;
			}
		}

		private string ReadCustomWord()
		{
			return this.CustomDictionarySource == null ? null : this.CustomDictionarySource.ReadWord();
		}

		/// <summary>
		/// Closes the provider of the last check.
		/// </summary>
		public void Dispose()
		{
			if (this.provider != null)
				this.provider.Close();
		}

		private string dictionaryPath;

		private string text = string.Empty;

		private string language = "en-US";

		private SpellCheckProvider spellCheckProvider;

		private FragmentIgnoreOptions fragmentIgnoreOptions;

		private ICustomDictionarySource customDictionarySource;

		private ISpellCheckProvider provider;
	}
}
