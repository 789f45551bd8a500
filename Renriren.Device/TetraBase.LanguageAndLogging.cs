/*
 * Wraps any language data assigned to this device in a TetraBase.LanguageData bound to it, and
 * holds the device's logging data.
 */
namespace Renriren.Device
{
    public partial class TetraBase
    {

        #region #### LANGUAGE DATA ####
        public override Device.LanguageData Language
        {
            get { return base.Language; }
            set { base.Language = new LanguageData(this, value); }
        }
        #endregion
        #region #### LOGGING DATA ####
        public LoggingData Logging { get; set; }
        #endregion
    }
}
