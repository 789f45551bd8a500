/*
 * Generic contract pairing a change flag with an initialiser whose fallback defaults to
 * default(T).
 */
namespace Renriren.Controls
{
    public interface IChangeable<T>
    {
        bool IsChanged { get; set; }
        void InitValue(T value, T failValue = default(T));
    }
}
