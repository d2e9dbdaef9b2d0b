using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using WeCantSpell.Hunspell;

namespace Telerik.WebControls
{
	/// <summary>
	/// Checks and suggests with Hunspell, from the &lt;Language&gt;.dic and .aff files of a folder.
	/// </summary>
	public class HunspellSpellCheckProvider : ISpellCheckProvider
	{
		/// <summary>
		/// Creates a provider over the dictionaries of a folder.
		/// </summary>
		public HunspellSpellCheckProvider(string dictionaryPath)
		{
			this.dictionaryPath = dictionaryPath;
		}

		/// <summary>
		/// Gets or sets the text; setting it splits it into words.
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
				this.words = Regex.Matches(value, @"\w+(?:'\w+)*");
			}
		}

		/// <summary>
		/// Gets or sets the language, which names the dictionary files.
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
				this.dictionary = null;
			}
		}

		public int WordCount
		{
			get
			{
				return this.words.Count;
			}
		}

		public ITextWord GetWord(int index)
		{
			return new HunspellTextWord(this.words[index].Value, this.words[index].Index);
		}

		public bool CheckWord(ITextWord current, ITextWord previous)
		{
			return this.Dictionary.Check(current.Word);
		}

		public virtual string[] GetSuggestions(ITextWord word)
		{
			return this.Dictionary.Suggest(word.Word).ToArray();
		}

		public void Close()
		{
			this.dictionary = null;
		}

		/// <summary>
		/// Gets the dictionary of the current language, loaded on first use.
		/// </summary>
		protected WordList Dictionary
		{
			get
			{
				if (this.dictionary == null)
					this.dictionary = WordList.CreateFromFiles(Path.Combine(this.dictionaryPath, this.language + ".dic"));
				return this.dictionary;
			}
		}

		private string dictionaryPath;

		private string language = "en-US";

		private string text = string.Empty;

		private MatchCollection words = Regex.Matches(string.Empty, ".");

		private WordList dictionary;
	}
}
