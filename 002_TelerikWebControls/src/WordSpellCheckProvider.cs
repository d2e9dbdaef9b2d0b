/*
 * Runs spell checks through a hidden Word application that holds one current document. Setting
 * Text closes it, adds a fresh one, fills it and tags its content with the current Language.
 * GetWord and WordCount then read that document's words by zero-based index, while CheckWord and
 * GetSuggestions find a word by matching its trimmed text against the document's words before
 * asking Word about that range, or CheckWord about the word alone where none matches. The
 * WordIgnoreOptions flags decide which checks are skipped, and Close quits the application, which
 * the finalizer also calls.
 */
using Microsoft.Office.Interop.Word;
using System.Reflection;
using Word = Microsoft.Office.Interop.Word;

namespace Telerik.WebControls
{
	/// <summary>
	/// Provides spell checking functionality using the MS Word engine.
	/// </summary>
	public class WordSpellCheckProvider : ISpellCheckProvider
	{
		/// <summary>
		/// Creates a new instance of the WordSpellCheckProvider class.
		/// </summary>
		public WordSpellCheckProvider()
		{
			this.application = new Word.ApplicationClass();
			this.application.Visible = false;

			// A document exists from construction on, so WordCount and GetWord can be called
			// before any Text is set.
			this.CreateDocument();
		}

		#region ISpellCheckProvider Members

		/// <summary>
		/// Closes and disposes the Word Application instance.
		/// </summary>
        public void Close()
        {
            if (this.application != null)
            {
                this.document = null;
                object miss = null;
                this.application.Quit(ref miss, ref miss, ref miss);
                // Clearing the field makes any later Close, including the one from the finalizer,
                // do nothing.
                this.application = null;
            }
        }

		/// <summary>
		/// Gets or sets the language in which to perform the spell check.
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

        [System.CLSCompliant(false)]
        public Word.Document CurrentDocument
        {
            get
            {
                return this.document;
            }
        }
		#endregion

		private void CreateDocument()
		{
            Word.Document doc = this.application.Documents.Add(ref missing, ref missing, ref missing, ref missing);
			doc.LanguageDetected = true;
            this.document = doc;
		}

		private void SetDocumentText(string text)
		{
			// Each assignment closes the current document unsaved and adds a new one, so no earlier
			// document stays open in the hidden application.
			object doNotSave = false;
			this.document.Close(ref doNotSave, ref missing, ref missing);
			this.CreateDocument();
            Word.Range content = this.document.Content;

			content.Text = text;
            // The language is taken at the time the text is set, so a later change to Language
            // only affects words that are wrapped again through MicrosoftTextWord.
            content.LanguageID = MicrosoftTextWord.GetLanguage(Language);
		}

		private string GetDocumentText()
		{
			// The document is null only after Close, and an empty string is returned then.
			if (this.document == null)
				return string.Empty;

            return this.document.Content.Text;
		}

        public ITextWord GetWord(int index)
        {
            // Word collections are one-based, so index 0 maps to Words[1] and valid indexes run
            // from 0 to WordCount - 1.
            Word.Range wordRange = this.document.Words[index + 1];

            return new MicrosoftTextWord(wordRange, this.language);
        }

        public int WordCount
        {
            get
            {
                // Word's Words collection can hold punctuation and the final paragraph mark as
                // separate items, so this count may exceed the number of real words.
                return this.document.Words.Count;
            }
        }

		private bool CheckAllCaps
		{
			get
			{
				// Each Check property is true when its ignore flag is clear; for example, with
				// IgnoreAllCaps set the AND is nonzero and CheckAllCaps is false.
				return (this.WordIgnoreOptions & WordIgnoreOptions.IgnoreAllCaps) == 0;
			}
		}

		private bool CheckForRepeatWords
		{
			get
			{
				return (this.WordIgnoreOptions & WordIgnoreOptions.IgnoreRepeat) == 0;
			}
		}

		private bool CheckCapital
		{
			get
			{
				return (this.WordIgnoreOptions & WordIgnoreOptions.IgnoreCapitalLetters) == 0;
			}
		}

		private bool CheckWordsWNumbers
		{
			get
			{
				return (this.WordIgnoreOptions & WordIgnoreOptions.IgnoreWordsWithNumbers) == 0;
			}
		}

		public WordIgnoreOptions WordIgnoreOptions
		{
			get
			{
				return this._wordIgnoreOptions;
			}
			set
			{
				this._wordIgnoreOptions = value;
			}
		}

		public bool CheckWord(ITextWord current, ITextWord previous)
		{
			// When repeat checking is on, a word with the same trimmed text as the previous word
			// is reported as an error; previous must not be null.
			if (this.CheckForRepeatWords && current.Word == previous.Word)
				return false;

			// With capital checks turned off, a capitalised word is accepted without asking Word,
			// and likewise an all-caps word or a word with digits when those checks are off.
			if (!this.CheckCapital && current.StartsWithUpper())
				return true;
			if (!this.CheckAllCaps && current.AllUpper())
				return true;
			if (!this.CheckWordsWNumbers && current.Word.IndexOfAny("0123456789".ToCharArray()) >= 0)
				return true;

			MicrosoftTextWord msoWord = null;
            // The first document word with matching trimmed text is used, so a word that appears
            // more than once always resolves to its earliest occurrence.
            foreach (Word.Range wordRange in this.document.Words)
            {
                if (wordRange.Text.Trim() == current.Word)
                {
                    msoWord = new MicrosoftTextWord(wordRange, this.language);
                    break;
                }
            }

			// A word that is not in the document, e.g. one from an earlier Text, is checked on its own.
			if (msoWord == null)
				return this.GetSuggestionsForString(current.Word).SpellingErrorType == WdSpellingErrorType.wdSpellingCorrect;

			Word.Range r = msoWord.Container;

			// The word passes only when Word reports no spelling errors inside that range.
			return r.SpellingErrors.Count == 0;
		}

		private Word.SpellingSuggestions GetAppSuggestions(ITextWord word)
		{
            Word.SpellingSuggestions suggestions = null;
            MicrosoftTextWord msoWord = null;

            foreach (Word.Range wordRange in this.document.Words)
            {
                if (wordRange.Text.Trim() == word.Word)
                {
                    msoWord = new MicrosoftTextWord(wordRange, this.language);
                    break;
                }
            }

            // When no document word matches, null is returned and GetSuggestions turns that into
            // an empty array.
            if (msoWord != null)
            {
                suggestions = this.GetSuggestionsForRange(msoWord);
            }

			return suggestions;
		}

		public string[] GetSuggestions(ITextWord word)
		{
            Word.SpellingSuggestions appSuggestions = this.GetAppSuggestions(word);
			// An unmatched word or one that Word rates as correct yields an empty array rather
			// than null.
			if ((appSuggestions == null) || (appSuggestions.SpellingErrorType == WdSpellingErrorType.wdSpellingCorrect))
				return new string[] { };

			string[] suggestions = new string[appSuggestions.Count];

			// The one-based Word collection is copied into the zero-based array, so suggestions[0]
			// holds appSuggestions[1].
			for (int i = 0; i < appSuggestions.Count; i++)
			{
                Word.SpellingSuggestion suggestion = appSuggestions[i + 1];
				suggestions[i] = suggestion.Name;
			}

			return suggestions;
		}

		private Word.SpellingSuggestions GetSuggestionsForRange(MicrosoftTextWord word)
		{
            Word.Range r = word.Container;
			// IgnoreUppercase is the inverse of CheckAllCaps, and every other optional argument is
			// Missing.Value, which leaves Word's defaults in place.
			object ignoreUppercase = !CheckAllCaps;

			return r.GetSpellingSuggestions(ref missing,					//CustomDictionary
										ref ignoreUppercase,		//IgnoreUppercase
										ref missing,					//MainDictionary
										ref missing,					//SuggestionMode
										ref missing,					//CustomDictionary2
										ref missing,					//CustomDictionary3
										ref missing,					//CustomDictionary4
										ref missing,					//CustomDictionary5
										ref missing,					//CustomDictionary6
										ref missing,					//CustomDictionary7
										ref missing,					//CustomDictionary8
										ref missing,					//CustomDictionary9
										ref missing);					//CustomDictionary10
		}

		private Word.SpellingSuggestions GetSuggestionsForString(string word)
		{
			object ignoreUppercase = !CheckAllCaps;

			return this.application.GetSpellingSuggestions(word,
												ref missing,			//CustomDictionary
												ref ignoreUppercase,		//IgnoreUppercase
												ref missing,			//MainDictionary
												ref missing,			//SuggestionMode
												ref missing,			//CustomDictionary2
												ref missing,			//CustomDictionary3
												ref missing,			//CustomDictionary4
												ref missing,			//CustomDictionary5
												ref missing,			//CustomDictionary6
												ref missing,			//CustomDictionary7
												ref missing,			//CustomDictionary8
												ref missing,			//CustomDictionary9
												ref missing);			//CustomDictionary10
		}

        public string Text
        {
            get
            {
                // The content text Word returns normally ends with its final paragraph mark.
                return this.GetDocumentText();
            }
            set
            {
                this.SetDocumentText(value);
            }
        }
		#region Destructor

		~WordSpellCheckProvider()
		{
			// The finalizer calls Close, so the Word instance is quit even when the caller never
			// calls Close.
			this.Close();
		}
		#endregion

		private Word.ApplicationClass application;

		private Word.Document document;

		/// <summary>
		/// Missing.Value is passed for optional COM arguments that are left unset.
		/// </summary>
		private object missing = Missing.Value;

		private string		language = "en-US";

		/// <summary>
		/// Defaults to no flags set, so every check is on until options are assigned.
		/// </summary>
		private WordIgnoreOptions _wordIgnoreOptions;
	}	
}
