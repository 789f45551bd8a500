/*
 * Contract exposing identifier, prefix and suffix strings plus a LoadString method.
 */
namespace Renriren.Controls
{
    public interface ITranslatable
    {        
        string Identifier { get; set; }
        string Prefix { get; set; }
        string Suffix { get; set; }
        void LoadString();
    }
}
