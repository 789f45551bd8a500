namespace Renriren.Controls
{
	/// <summary>
	/// Tab page with a translated caption. Identifier is a number a page uses to find one of its
	/// tabs (pgCalibrate matches it against its tool identifiers); TxtIdentifier is the string
	/// identifier of the caption.
	/// </summary>
	public class TabPage : System.Windows.Forms.TabPage, ITranslatable
	{
		public int Identifier { get; set; }
		public string TxtIdentifier { get; set; }
		public string Prefix { get; set; }
		public string Suffix { get; set; }

		/// <summary>
		/// The numeric Identifier takes the property's name, so translation reaches the caption
		/// identifier through the interface.
		/// </summary>
		string ITranslatable.Identifier
		{
			get { return TxtIdentifier; }
			set { TxtIdentifier = value; }
		}

		public void LoadString()
		{
			AppGlobalsModule.LoadStr(this, TxtIdentifier, Prefix, Suffix);
		}
	}
}
