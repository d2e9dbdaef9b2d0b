namespace Telerik.WebControls
{
	/// <summary>
	/// A misspelled word of a checked text.
	/// </summary>
	public class SpellCheckError
	{
		/// <summary>
		/// The index of the word's first letter in the text.
		/// </summary>
		public int OffsetInText;

		/// <summary>
		/// The words offered instead.
		/// </summary>
		public string[] Suggestions;

		/// <summary>
		/// The misspelled word.
		/// </summary>
		public string MistakenWord;
	}
}
