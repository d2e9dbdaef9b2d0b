namespace Telerik.WebControls
{
	/// <summary>
	/// A word of the checked text, as a spell check provider hands it out.
	/// </summary>
	public interface ITextWord
	{
		/// <summary>
		/// Gets the plain text word.
		/// </summary>
		string Word { get; }

		/// <summary>
		/// Gets the word encoded for html.
		/// </summary>
		string HtmlWord { get; }

		/// <summary>
		/// Gets the index of the first letter of the word in the text.
		/// </summary>
		int Offset { get; }

		/// <summary>
		/// Determines whether the word starts with an upper case letter.
		/// </summary>
		bool StartsWithUpper();

		/// <summary>
		/// Determines whether all letters in the word are upper case.
		/// </summary>
		bool AllUpper();

		/// <summary>
		/// Makes all the characters in the word upper case.
		/// </summary>
		void MakeUpper();
	}
}
