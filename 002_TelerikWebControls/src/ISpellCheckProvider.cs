namespace Telerik.WebControls
{
	/// <summary>
	/// What a spell checker calls on the engine that splits a text into words and checks them.
	/// </summary>
	public interface ISpellCheckProvider
	{
		/// <summary>
		/// Gets or sets the text to check.
		/// </summary>
		string Text { get; set; }

		/// <summary>
		/// Gets or sets the language in which to perform the spell check.
		/// </summary>
		string Language { get; set; }

		/// <summary>
		/// Gets the number of words in the text.
		/// </summary>
		int WordCount { get; }

		/// <summary>
		/// Gets the word at a zero-based index.
		/// </summary>
		ITextWord GetWord(int index);

		/// <summary>
		/// Determines whether a word is spelled right; previous is the word before it.
		/// </summary>
		bool CheckWord(ITextWord current, ITextWord previous);

		/// <summary>
		/// Gets the suggestions for a misspelled word.
		/// </summary>
		string[] GetSuggestions(ITextWord word);

		/// <summary>
		/// Releases the engine.
		/// </summary>
		void Close();
	}
}
