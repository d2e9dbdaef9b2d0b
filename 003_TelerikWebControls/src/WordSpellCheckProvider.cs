/*
 * Holds text in a hidden Word instance and checks its spelling: assigning Text closes the current
 * document, adds a fresh one, fills it and tags it with the current language, and words are then
 * read by zero-based index, checked or given suggestions. CheckWord and GetAppSuggestions find a
 * word by scanning the document for the first range whose trimmed text equals it; CheckWord checks
 * a word that none matches on its own.
 * Each ignore flag in WordIgnoreOptions is turned into a Check property that is true while the
 * flag is absent. Close quits Word and is also run by the finalizer.
 */
using System;
using System.Reflection;
using Microsoft.Office.Interop.Word;

namespace Telerik.WebControls
{   
	/// <summary>
	/// Spell check provider backed by a hidden Microsoft Word instance.
	/// </summary>
	public class WordSpellCheckProvider : ISpellCheckProvider
	{
		//Creates a word Application object instance
		ApplicationClass application;
		//Creates a word document that can be attached to the application object
		Document document;
	    private WordIgnoreOptions _wordIgnoreOptions;
		/// <summary>
		/// Stands in for every optional COM argument, which the interop signatures take by
		/// reference.
		/// </summary>
		object missing = System.Reflection.Missing.Value;
		string language = "en-US";
		
		public WordSpellCheckProvider()
		{
			application = new ApplicationClass();
			application.Visible = false;
			// Creates an empty document at once, so WordCount and CurrentDocument work before any
			// text is assigned.
			CreateDocument();				
		}

		~WordSpellCheckProvider()
		{
			Close();
		}

		public void Close()
		{
			//Release the application
			if (application != null)
			{
				document = null;
				object missingObj = null;
				application.Quit(ref missingObj, ref missingObj, ref missingObj);				
				application = null;
			}
		}

		public string Language
		{
			get
			{
				return language;
			}
			set
			{
				language = value;
			}
		}

		[CLSCompliant(false)]
		public Document CurrentDocument
		{
			get
			{
				return document;
			}
		}

		#region Word Document
		private void CreateDocument()
		{
			Document doc = application.Documents.Add(
				ref missing, ref missing, ref missing, ref missing);
			
			doc.LanguageDetected = true;
			document = doc;			
		}

		private void SetDocumentText(string text)
		{
			// Every assignment closes the current document unsaved and adds a new one, so words are
			// always read from the latest text only and no old document stays open.
			object doNotSave = false;
			document.Close(ref doNotSave, ref missing, ref missing);
			CreateDocument();

			Range range = document.Content;
			range.Text = text;

			range.LanguageID = MicrosoftTextWord.GetLanguage(Language);
		}

		private string GetDocumentText()
		{
			if (document == null)
				return string.Empty;

			return document.Content.Text;
		}
		#endregion

		#region SpellChecker
		
		public ITextWord GetWord(int index)
		{
			// Word collections are one-based, so index 0 maps to Words[1].
			Range word = document.Words[index + 1];
			return new MicrosoftTextWord(word, language);
		}

		public int WordCount
		{
			get 
			{
				return document.Words.Count;
			}
		}

		bool CheckAllCaps
		{
			get
			{
				// For example, with IgnoreAllCaps set, the masked value is non-zero and this returns
				// false.
				return (WordIgnoreOptions & WordIgnoreOptions.IgnoreAllCaps) == 0;
			}
		} 

		bool CheckForRepeatWords
		{
			get
			{				
				return (WordIgnoreOptions & WordIgnoreOptions.IgnoreRepeat) == 0;			
			} 
		}

		bool CheckCapital
		{
			get
			{
				return (WordIgnoreOptions & WordIgnoreOptions.IgnoreCapitalLetters) == 0;				
			}
		} 

		bool CheckWordsWNumbers
		{
			get
			{
				return (WordIgnoreOptions & WordIgnoreOptions.IgnoreWordsWithNumbers) == 0;				
			}
		}
        public WordIgnoreOptions WordIgnoreOptions
        {
            get { return _wordIgnoreOptions; }
            set { _wordIgnoreOptions = value; }
        }
		public bool CheckWord(ITextWord current, ITextWord previous)
		{
			// The comparison is exact and case-sensitive, so "the the" fails but "The the" passes
			// this step.
			if (CheckForRepeatWords)
			{
				if (current.Word == previous.Word)
					return false;
			}

			// When capitalised words are ignored, a word starting with an upper-case letter is
			// accepted without asking Word.
			if (!CheckCapital)
			{
				if (current.StartsWithUpper())
					return true;
			}

			// Likewise for all-caps words and words with digits when those checks are off.
			if (!CheckAllCaps && current.AllUpper())
				return true;
			if (!CheckWordsWNumbers && current.Word.IndexOfAny("0123456789".ToCharArray()) >= 0)
				return true;

			MicrosoftTextWord word = null;
			// Only the first match is used, so a word that appears twice is always judged by its
			// earliest occurrence.
			foreach (Range range in document.Words)
			{
				if (range.Text.Trim() == current.Word)
				{
					word = new MicrosoftTextWord(range, language);
					break;
				}
			}
						
			// A word that is not in the document, e.g. before Text is set, is checked on its own.
			if (word == null)
				return GetSuggestionsForString(current.Word).SpellingErrorType == WdSpellingErrorType.wdSpellingCorrect;

			Range container = word.Container;
			return container.SpellingErrors.Count == 0;
		}

		private SpellingSuggestions GetAppSuggestions(ITextWord word)
		{
			SpellingSuggestions sugg = null;
			MicrosoftTextWord rangeWord = null;
		
			foreach(Range range in document.Words)
			{
				if (range.Text.Trim() == word.Word)
				{
					rangeWord = new MicrosoftTextWord(range, language);
					break;
				}
			}

			if (rangeWord != null)
			{
				sugg = GetSuggestionsForRange(rangeWord);
			}
			  
			return sugg;	  
		}

		public string[] GetSuggestions(ITextWord word)
		{
			SpellingSuggestions suggestions = GetAppSuggestions(word);
			// An unmatched or correctly spelled word yields an empty array, not null.
			if (suggestions == null || suggestions.SpellingErrorType == WdSpellingErrorType.wdSpellingCorrect) 
				return new string[0];

			string[] suggs = new string[suggestions.Count];
			for(int i = 0; i < suggestions.Count; i++)
			{
				// Suggestions are one-based while the result array is zero-based.
				SpellingSuggestion sugg = suggestions[i + 1];
				suggs[i] = sugg.Name;
			}
			return suggs;
		}

		private SpellingSuggestions GetSuggestionsForRange(MicrosoftTextWord word)
		{
			Range wordRange = word.Container;
			// Passed as IgnoreUppercase, so it is true exactly when IgnoreAllCaps is set in
			// WordIgnoreOptions.
			object ignoreUppercase = !CheckAllCaps;
			return wordRange.GetSpellingSuggestions(ref missing, ref ignoreUppercase, ref missing, ref missing, 
				ref missing, ref missing, ref missing, ref missing, ref missing, 
				ref missing, ref missing, ref missing, ref missing);
		}

		private SpellingSuggestions GetSuggestionsForString(string word)
		{
			object ignoreUppercase = !CheckAllCaps; 
			return application.GetSpellingSuggestions(word, ref missing, ref ignoreUppercase, 
				ref missing, ref missing, ref missing, ref missing, 
				ref missing, ref missing, ref missing, ref missing, 
				ref missing, ref missing, ref missing);
		}

		#endregion

		#region ISpellCheckProvider Members

		public string Text
		{
			get
			{
				// Returns an empty string once Close has cleared the document.
				return GetDocumentText();
			}
			set
			{
				SetDocumentText(value);
			}
		}

		#endregion
	}
}
