namespace Telerik.WebControls
{
	/// <summary>
	/// The engine that the spell checker uses.
	/// </summary>
	public enum SpellCheckProvider
	{
		/// <summary>
		/// Hunspell checks and suggests.
		/// </summary>
		HunspellWord,
		/// <summary>
		/// Hunspell checks, and dictionary words that sound alike are suggested.
		/// </summary>
		HunspellPhoneticWord
	}
}
