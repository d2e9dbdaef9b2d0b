namespace Telerik.WebControls
{
	/// <summary>
	/// A store of custom words that the spell checker accepts.
	/// </summary>
	public interface ICustomDictionarySource
	{
		/// <summary>
		/// Gets or sets the folder of the dictionaries.
		/// </summary>
		string DictionaryPath { get; set; }

		/// <summary>
		/// Gets or sets the language of the words.
		/// </summary>
		string Language { get; set; }

		/// <summary>
		/// Gets or sets the appendix that names the custom dictionary.
		/// </summary>
		string CustomAppendix { get; set; }

		/// <summary>
		/// Reads the next word; null after the last one.
		/// </summary>
		string ReadWord();

		/// <summary>
		/// Stores a new word.
		/// </summary>
		void AddWord(string word);
	}
}
