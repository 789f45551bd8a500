/*
 * Resolves a translated string on demand: Text builds Prefix +
 * AppGlobalsModule.LoadStr(Identifier) + Suffix and caches the result until Identifier changes. If
 * the lookup throws, the bare Identifier is returned. LoadString does nothing here.
 */
namespace Renriren.Controls
{

	public class TranslatableString : ITranslatable
	{
		private string _Text;

		public TranslatableString()
		{
		}
		
		public TranslatableString(string id)
		{
			Identifier = id;
		}
		
		public string Text
		{
			get
			{
				try
				{
					// The cache is keyed on Identifier alone, so Prefix and Suffix are read again
					// only when Identifier changes.
					if( LastIdentifier != Identifier )
					{
						_Text = Prefix + AppGlobalsModule.LoadStr( Identifier ) + Suffix;
						LastIdentifier = Identifier;
					} 
				}
				catch (System.Exception)
				{
					return Identifier;
				}
				return _Text;
			}
		}

		private string LastIdentifier { get; set; }

		public string Identifier { get; set; }

		#region "Implementation of ITranslate" 

		public string Prefix { get; set; }
		public string Suffix { get; set; }

		public void LoadString()
		{
		}

		#endregion
	}
}
