/*
 * Drives WordSpellCheckProvider as a library caller would: set Text, walk the words by index,
 * check each word against the one before it and ask for suggestions. The second test shows the
 * repeat and capital-letter checks failing first and then passing once WordIgnoreOptions turns
 * them off.
 */
using System.Linq;
using Xunit;

namespace Telerik.WebControls.Tests
{
	/// <summary>
	/// A library caller's walk through the Word provider, on the Word stand-in; compiled against the
	/// 002 and the 003 build.
	/// </summary>
	public class WordSpellCheckProviderTests
	{
		[Fact]
		public void WalksChecksAndSuggests()
		{
			WordSpellCheckProvider provider = new WordSpellCheckProvider();
			provider.Text = "The cat hav the the hat";

			Assert.Equal(new[] { "The", "cat", "hav", "the", "the", "hat" },
				Enumerable.Range(0, provider.WordCount).Select(i => provider.GetWord(i).Word));
			// The, space, cat, space come first, so hav starts at 4 + 4 = 8.
			Assert.Equal(8, provider.GetWord(2).Offset);
			Assert.True(provider.CheckWord(provider.GetWord(1), provider.GetWord(0)));
			Assert.False(provider.CheckWord(provider.GetWord(2), provider.GetWord(1)));
			Assert.Contains("have", provider.GetSuggestions(provider.GetWord(2)));
			Assert.Empty(provider.GetSuggestions(provider.GetWord(1)));

			ITextWord earlier = provider.GetWord(2);
			provider.Text = "A new text";
			Assert.False(provider.CheckWord(earlier, provider.GetWord(0)));

			provider.Close();
			Assert.Equal(string.Empty, provider.Text);
		}

		[Fact]
		public void IgnoreOptionsTurnChecksOff()
		{
			WordSpellCheckProvider provider = new WordSpellCheckProvider();
			provider.Text = "the the Zorblax";
			ITextWord first = provider.GetWord(0), second = provider.GetWord(1), name = provider.GetWord(2);

			// Without options the second "the" fails as a repeat and the unknown capitalised name
			// fails too; each flag set below turns one of those checks off.
			Assert.False(provider.CheckWord(second, first));
			Assert.False(provider.CheckWord(name, second));

			provider.WordIgnoreOptions = WordIgnoreOptions.IgnoreRepeat | WordIgnoreOptions.IgnoreCapitalLetters;
			Assert.True(provider.CheckWord(second, first));
			Assert.True(provider.CheckWord(name, second));
			provider.Close();
		}
	}
}
