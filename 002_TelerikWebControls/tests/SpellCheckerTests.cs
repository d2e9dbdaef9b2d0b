/*
 * Runs SpellChecker end to end on the Hunspell en_US files under /usr/share/hunspell, so those
 * files must exist where the tests run. The Check helper sets each of the checker's five settings
 * and returns its Errors, and each test compares the listed words, offsets or suggestions with
 * what that text should give.
 */
using System.Collections.Generic;
using System.Linq;
using Xunit;

namespace Telerik.WebControls.Tests
{
	public class SpellCheckerTests
	{
		private static SpellCheckErrors Check(string text, SpellCheckProvider provider = SpellCheckProvider.HunspellWord,
			FragmentIgnoreOptions fragments = FragmentIgnoreOptions.None, ICustomDictionarySource source = null)
		{
			using (SpellChecker checker = new SpellChecker("/usr/share/hunspell"))
			{
				// The language names the dictionary file, so it is en_US to match en_US.dic here,
				// not the checker's en-US default.
				checker.Language = "en_US";
				checker.Text = text;
				checker.SpellCheckProvider = provider;
				checker.FragmentIgnoreOptions = fragments;
				checker.CustomDictionarySource = source;
				// Errors is read inside the using, so the list is complete before Dispose closes
				// the provider.
				return checker.Errors;
			}
		}

		[Fact]
		public void ListsEachMistakeWithOffsetAndSuggestions()
		{
			SpellCheckErrors errors = Check("Thisz is a text boz with delibirate mistakrs");

			Assert.Equal(new[] { "Thisz", "boz", "delibirate", "mistakrs" }, errors.Select(e => e.MistakenWord));
			// Words start after each single space: Thisz at 0, is 6, a 9, text 11, boz 16, with
			// 20, delibirate 25, mistakrs 36.
			Assert.Equal(new[] { 0, 16, 25, 36 }, errors.Select(e => e.OffsetInText));
			Assert.Contains("deliberate", errors[2].Suggestions);
		}

		[Fact]
		public void PhoneticSuggestionsSoundAlike()
		{
			string[] plain = Check("delibirate")[0].Suggestions;
			string[] phonetic = Check("delibirate", SpellCheckProvider.HunspellPhoneticWord)[0].Suggestions;

			Assert.NotEqual(plain, phonetic);
			Assert.Contains("deliberate", phonetic);
			Assert.DoesNotContain("liberate", phonetic);
		}

		[Fact]
		public void EmailAddressesAreSkippedOnlyWithTheFlag()
		{
			const string text = "Write to jdoez@exampel.com";

			// The word pattern splits the address into jdoez, exampel and com, and com passes;
			// with the flag, the email match covers all three offsets.
			Assert.Equal(new[] { "jdoez", "exampel" }, Check(text).Select(e => e.MistakenWord));
			Assert.Empty(Check(text, fragments: FragmentIgnoreOptions.EmailAddresses));
		}

		[Fact]
		public void CustomWordsAreAccepted()
		{
			Assert.Empty(Check("Zorblax", source: new ListSource("Zorblax")));
		}

		private class ListSource : ICustomDictionarySource
		{
			private readonly Queue<string> words;

			public ListSource(params string[] words)
			{
				this.words = new Queue<string>(words);
			}

			public string DictionaryPath { get; set; }

			public string Language { get; set; }

			public string CustomAppendix { get; set; }

			public string ReadWord()
			{
				// A null ends the read loop in SpellChecker.Errors, so an empty queue means no
				// more custom words.
				return this.words.Count == 0 ? null : this.words.Dequeue();
			}

			public void AddWord(string word)
			{
				this.words.Enqueue(word);
			}
		}
	}
}
