using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	/// <summary>
	/// Fails while the text that a RadSpell checks has mistakes under that control's own settings.
	/// ControlToValidate names the RadSpell.
	/// </summary>
	public class SpellCheckValidator : BaseValidator
	{
		/// <summary>
		/// Creates a validator that runs on the server only.
		/// </summary>
		public SpellCheckValidator()
		{
			this.EnableClientScript = false;
		}

		/// <summary>
		/// Gets the RadSpell that ControlToValidate names.
		/// </summary>
		private RadSpell SpellControl
		{
			get
			{
				return this.NamingContainer.FindControl(this.ControlToValidate) as RadSpell;
			}
		}

		protected override bool ControlPropertiesValid()
		{
			return this.SpellControl != null;
		}

		protected override bool EvaluateIsValid()
		{
			RadSpell spell = this.SpellControl;
			ITextControl checkedControl = (ITextControl)spell.NamingContainer.FindControl(spell.ControlToCheck);
			using (SpellChecker checker = spell.CreateSpellChecker())
			{
				checker.Text = checkedControl.Text;
				return checker.Errors.Count == 0;
			}
		}
	}
}
