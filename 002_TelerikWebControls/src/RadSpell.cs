using System;
using System.Web.Script.Serialization;
using System.Web.UI;

namespace Telerik.WebControls
{
	/// <summary>
	/// A spell check button for a text field. The browser sends the text through an ASP.NET client
	/// callback, and RadSpell.js walks the mistakes in a dialog.
	/// </summary>
	public class RadSpell : Control, ICallbackEventHandler
	{
		/// <summary>
		/// Gets or sets the ID of the control whose text is checked; a container's text field is found inside it.
		/// </summary>
		public string ControlToCheck
		{
			get
			{
				return (string)this.ViewState["ControlToCheck"] ?? string.Empty;
			}
			set
			{
				this.ViewState["ControlToCheck"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the folder under ~/RadControls/Spell/Skins whose Spell.css styles the control.
		/// </summary>
		public string Skin
		{
			get
			{
				return (string)this.ViewState["Skin"] ?? "Default";
			}
			set
			{
				this.ViewState["Skin"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the provider that checks the words.
		/// </summary>
		public SpellCheckProvider SpellCheckProvider
		{
			get
			{
				return (SpellCheckProvider)(this.ViewState["SpellCheckProvider"] ?? SpellCheckProvider.HunspellWord);
			}
			set
			{
				this.ViewState["SpellCheckProvider"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the fragments of the text that are not checked.
		/// </summary>
		public FragmentIgnoreOptions FragmentIgnoreOptions
		{
			get
			{
				return (FragmentIgnoreOptions)(this.ViewState["FragmentIgnoreOptions"] ?? FragmentIgnoreOptions.None);
			}
			set
			{
				this.ViewState["FragmentIgnoreOptions"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the assembly-qualified name of the ICustomDictionarySource type that holds the custom words.
		/// </summary>
		public string CustomDictionarySourceTypeName
		{
			get
			{
				return (string)this.ViewState["CustomDictionarySourceTypeName"] ?? string.Empty;
			}
			set
			{
				this.ViewState["CustomDictionarySourceTypeName"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when a check starts.
		/// </summary>
		public string OnClientCheckStarted
		{
			get
			{
				return (string)this.ViewState["OnClientCheckStarted"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientCheckStarted"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when a check has finished.
		/// </summary>
		public string OnClientCheckFinished
		{
			get
			{
				return (string)this.ViewState["OnClientCheckFinished"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientCheckFinished"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when the dialog is cancelled.
		/// </summary>
		public string OnClientCheckCancelled
		{
			get
			{
				return (string)this.ViewState["OnClientCheckCancelled"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientCheckCancelled"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when the dialog closes.
		/// </summary>
		public string OnClientDialogClosing
		{
			get
			{
				return (string)this.ViewState["OnClientDialogClosing"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientDialogClosing"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when a mistake is changed.
		/// </summary>
		public string OnClientWordCorrected
		{
			get
			{
				return (string)this.ViewState["OnClientWordCorrected"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientWordCorrected"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when a mistake is ignored.
		/// </summary>
		public string OnClientWordIgnored
		{
			get
			{
				return (string)this.ViewState["OnClientWordIgnored"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientWordIgnored"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when a word is added to the custom dictionary.
		/// </summary>
		public string OnClientCustomWordAdded
		{
			get
			{
				return (string)this.ViewState["OnClientCustomWordAdded"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientCustomWordAdded"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when an ignore is undone.
		/// </summary>
		public string OnClientIgnoreUndone
		{
			get
			{
				return (string)this.ViewState["OnClientIgnoreUndone"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientIgnoreUndone"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the client-side function called when a change is undone.
		/// </summary>
		public string OnClientChangeUndone
		{
			get
			{
				return (string)this.ViewState["OnClientChangeUndone"] ?? string.Empty;
			}
			set
			{
				this.ViewState["OnClientChangeUndone"] = value;
			}
		}

		/// <summary>
		/// Creates a checker with the control's settings over ~/RadControls/Spell/TDF.
		/// </summary>
		internal SpellChecker CreateSpellChecker()
		{
			SpellChecker checker = new SpellChecker(this.DictionaryPath);
			checker.SpellCheckProvider = this.SpellCheckProvider;
			checker.FragmentIgnoreOptions = this.FragmentIgnoreOptions;
			checker.CustomDictionarySource = this.CreateCustomDictionarySource();
			return checker;
		}

		private string DictionaryPath
		{
			get
			{
				return this.Context.Server.MapPath("~/RadControls/Spell/TDF");
			}
		}

		/// <summary>
		/// Creates the source that CustomDictionarySourceTypeName names, or null where it names none.
		/// </summary>
		private ICustomDictionarySource CreateCustomDictionarySource()
		{
			if (this.CustomDictionarySourceTypeName.Length == 0)
				return null;

			ICustomDictionarySource source = (ICustomDictionarySource)Activator.CreateInstance(Type.GetType(this.CustomDictionarySourceTypeName, true));
			source.DictionaryPath = this.DictionaryPath;
			source.Language = "en-US";
			return source;
		}

		protected override void OnPreRender(EventArgs e)
		{
			base.OnPreRender(e);
			this.Page.ClientScript.RegisterClientScriptInclude(typeof(RadSpell), "RadSpell", this.ResolveUrl("~/RadControls/Spell/RadSpell.js"));
		}

		/// <summary>
		/// Renders the skin's stylesheet, the button and the script that sets it up.
		/// </summary>
		protected override void Render(HtmlTextWriter writer)
		{
			Control target = this.NamingContainer.FindControl(this.ControlToCheck);
			string settings = new JavaScriptSerializer().Serialize(new
			{
				target = target == null ? this.ControlToCheck : target.ClientID,
				started = this.OnClientCheckStarted,
				finished = this.OnClientCheckFinished,
				cancelled = this.OnClientCheckCancelled,
				closing = this.OnClientDialogClosing,
				corrected = this.OnClientWordCorrected,
				ignored = this.OnClientWordIgnored,
				wordAdded = this.OnClientCustomWordAdded,
				ignoreUndone = this.OnClientIgnoreUndone,
				changeUndone = this.OnClientChangeUndone,
				canAdd = this.CustomDictionarySourceTypeName.Length > 0
			});
			string callback = this.Page.ClientScript.GetCallbackEventReference(this, "arg", "done", "cfg", true);

			writer.Write("<link rel=\"stylesheet\" type=\"text/css\" href=\"{0}\" />", this.ResolveUrl("~/RadControls/Spell/Skins/" + this.Skin + "/Spell.css"));
			writer.Write("<input type=\"button\" id=\"{0}\" class=\"RadSpellButton\" value=\"Spell Check\" />", this.ClientID);
			writer.Write("<script type=\"text/javascript\">RadSpell.init('{0}', {1}, function (arg, cfg, done) {{ {2}; }});</script>", this.ClientID, settings, callback);
		}

		#region ICallbackEventHandler Members

		/// <summary>
		/// Takes "c" and the text to check, or "a" and a word for the custom dictionary.
		/// </summary>
		public void RaiseCallbackEvent(string eventArgument)
		{
			this.callbackArgument = eventArgument;
		}

		/// <summary>
		/// Gets the errors of the checked text as JSON.
		/// </summary>
		public string GetCallbackResult()
		{
			string text = this.callbackArgument.Substring(1);
			if (this.callbackArgument[0] == 'a')
			{
				this.CreateCustomDictionarySource().AddWord(text);
				return "[]";
			}

			using (SpellChecker checker = this.CreateSpellChecker())
			{
				checker.Text = text;
				return new JavaScriptSerializer().Serialize(checker.Errors);
			}
		}

		#endregion

		private string callbackArgument;
	}
}
