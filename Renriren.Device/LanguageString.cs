/*
 * A translatable text entry: ID, description, English text, translation and maximum length, all
 * plain settable properties.
 */
namespace Renriren.Device
{
    public class LanguageString
    {
        public int ID { get; set; }

        public string Description { get; set; }
        public string English { get; set; }
        public string Translation { get; set; }

        public int MaxLength { get; set; }
    }
}
