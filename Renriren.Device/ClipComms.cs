/*
 * Defines a class with no state, whose only member is an empty constructor.
 */
namespace Renriren.Device
{
	public class ClipComms
	{
		public ClipComms()
		{
		}
	}
}
