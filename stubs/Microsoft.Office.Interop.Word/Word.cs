// Stand-in for Microsoft Word, which cannot be had here: only the members that the two
// WordSpellCheckProvider builds call. A document is a string, its words are ranges over it, and
// spelling answers come from WeCantSpell.Hunspell with Debian's en_US dictionary.
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using WeCantSpell.Hunspell;

namespace Microsoft.Office.Interop.Word
{
	public enum WdLanguageID { wdEnglishUS = 1033 }

	public enum WdSpellingErrorType { wdSpellingCorrect = 0, wdSpellingNotInDictionary = 1 }

	public class ApplicationClass
	{
		static WordList dictionary;

		internal static WordList Dictionary
		{
			get { return dictionary ?? (dictionary = WordList.CreateFromFiles("/usr/share/hunspell/en_US.dic", "/usr/share/hunspell/en_US.aff")); }
		}

		public bool Visible { get; set; }

		public Documents Documents { get; } = new Documents();

		/// <summary>
		/// Quitting does nothing in this stub, while Word closes its application.
		/// </summary>
		public void Quit(ref object saveChanges, ref object originalFormat, ref object routeDocument) { }

		public SpellingSuggestions GetSpellingSuggestions(string word, ref object customDictionary, ref object ignoreUppercase,
			ref object mainDictionary, ref object suggestionMode, ref object customDictionary2, ref object customDictionary3,
			ref object customDictionary4, ref object customDictionary5, ref object customDictionary6, ref object customDictionary7,
			ref object customDictionary8, ref object customDictionary9, ref object customDictionary10)
		{
			// Only ignoreUppercase is read here; the custom and main dictionary and
			// suggestion-mode arguments that Word applies are ignored.
			return new SpellingSuggestions(word.Trim(), Equals(ignoreUppercase, true));
		}
	}

	public class Documents
	{
		public Document Add(ref object template, ref object newTemplate, ref object documentType, ref object visible)
		{
			return new Document();
		}
	}

	public class Document
	{
		internal string Text = string.Empty;

		public bool LanguageDetected { get; set; }

		/// <summary>A document of the stand-in holds nothing to release.</summary>
		public void Close(ref object saveChanges, ref object originalFormat, ref object routeDocument) { }

		public Range Content { get { return new Range(this, 0, Text.Length); } }

		/// <summary>Word splits text into words with their trailing spaces, and punctuation on its own.</summary>
		public Words Words
		{
			get { return new Words(Regex.Matches(Text, @"\w+(?:'\w+)*\s*|\S\s*|\s+").Cast<Match>().Select(m => new Range(this, m.Index, m.Index + m.Length)).ToList()); }
		}
	}

	public class Words : IEnumerable
	{
		readonly List<Range> ranges;

		internal Words(List<Range> ranges) { this.ranges = ranges; }

		public int Count { get { return ranges.Count; } }

		public Range this[int index] { get { return ranges[index - 1]; } }

		public IEnumerator GetEnumerator() { return ranges.GetEnumerator(); }
	}

	public class Range
	{
		readonly Document document;

		internal Range(Document document, int start, int end)
		{
			this.document = document;
			Start = start;
			End = end;
		}

		public int Start { get; }

		public int End { get; private set; }

		/// <summary>
		/// The language is stored but never read, so spelling always uses en_US, while Word checks
		/// a range in its set language.
		/// </summary>
		public WdLanguageID LanguageID { get; set; }

		/// <summary>Setting the text changes the document itself.</summary>
		public string Text
		{
			get { return document.Text.Substring(Start, End - Start); }
			set
			{
				document.Text = document.Text.Remove(Start, End - Start).Insert(Start, value);
				End = Start + value.Length;
			}
		}

		public ProofreadingErrors SpellingErrors
		{
			// Only a count of failing words is kept, while Word's ProofreadingErrors also gives
			// the range of each error.
			get { return new ProofreadingErrors(Regex.Matches(Text, @"\w+(?:'\w+)*").Cast<Match>().Count(m => !ApplicationClass.Dictionary.Check(m.Value))); }
		}

		public SpellingSuggestions GetSpellingSuggestions(ref object customDictionary, ref object ignoreUppercase,
			ref object mainDictionary, ref object suggestionMode, ref object customDictionary2, ref object customDictionary3,
			ref object customDictionary4, ref object customDictionary5, ref object customDictionary6, ref object customDictionary7,
			ref object customDictionary8, ref object customDictionary9, ref object customDictionary10)
		{
			return new SpellingSuggestions(Text.Trim(), Equals(ignoreUppercase, true));
		}
	}

	public class ProofreadingErrors
	{
		internal ProofreadingErrors(int count) { Count = count; }

		public int Count { get; }
	}

	public class SpellingSuggestions
	{
		readonly List<SpellingSuggestion> suggestions = new List<SpellingSuggestion>();

		internal SpellingSuggestions(string word, bool ignoreUppercase)
		{
			if ((ignoreUppercase && word == word.ToUpper()) || ApplicationClass.Dictionary.Check(word))
				return;
			SpellingErrorType = WdSpellingErrorType.wdSpellingNotInDictionary;
			suggestions.AddRange(ApplicationClass.Dictionary.Suggest(word).Select(s => new SpellingSuggestion(s)));
		}

		public WdSpellingErrorType SpellingErrorType { get; }

		public int Count { get { return suggestions.Count; } }

		public SpellingSuggestion this[int index] { get { return suggestions[index - 1]; } }
	}

	public class SpellingSuggestion
	{
		internal SpellingSuggestion(string name) { Name = name; }

		public string Name { get; }
	}
}
