namespace Telerik.WebControls
{
	/// <summary>
	/// A word of a text that a Hunspell provider checks.
	/// </summary>
	internal class HunspellTextWord : ITextWord
	{
		/// <summary>
		/// Creates a word found at an offset of the text.
		/// </summary>
		internal HunspellTextWord(string word, int offset)
		{
			this.word = word;
			this.offset = offset;
		}

		public string Word
		{
			get
			{
				return this.word;
			}
		}

		public string HtmlWord
		{
			get
			{
				return System.Web.HttpUtility.HtmlEncode(this.word);
			}
		}

		public int Offset
		{
			get
			{
				return this.offset;
			}
		}

		public bool StartsWithUpper()
		{
			return this.word.Length > 0 && char.IsUpper(this.word[0]);
		}

		public bool AllUpper()
		{
			return this.word.ToUpper() == this.word;
		}

		public void MakeUpper()
		{
			this.word = this.word.ToUpper();
		}

		private string word;

		private int offset;
	}
}
