using System;

namespace Telerik.WebControls
{
	/// <summary>
	/// The checks a word spell check provider skips.
	/// </summary>
	[Flags]
	public enum WordIgnoreOptions
	{
		None = 0,
		IgnoreAllCaps = 1,
		IgnoreRepeat = 2,
		IgnoreCapitalLetters = 4,
		IgnoreWordsWithNumbers = 8
	}
}
