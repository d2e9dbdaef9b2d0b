using System;

namespace Telerik.WebControls
{
	/// <summary>
	/// The fragments of a text that the spell checker skips.
	/// </summary>
	[Flags]
	public enum FragmentIgnoreOptions
	{
		None = 0,
		EmailAddresses = 1
	}
}
