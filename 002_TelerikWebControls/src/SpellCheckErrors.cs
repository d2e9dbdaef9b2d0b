using System.Collections.Generic;

namespace Telerik.WebControls
{
	/// <summary>
	/// The errors of a checked text, in the order of the text.
	/// </summary>
	public class SpellCheckErrors : List<SpellCheckError>
	{
	}
}
