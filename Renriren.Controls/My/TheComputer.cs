/*
 * Shared instance of the Visual Basic Computer helper, created on the first read of the Computer
 * property and returned unchanged on later reads.
 */
namespace Renriren.Controls.My
{
    internal class TheComputer : Microsoft.VisualBasic.Devices.Computer
    {
        private static TheComputer instance;

        public TheComputer()
        {
        }

        public static TheComputer Computer
        {
            get
            {
                if (instance == null)
                {
                    instance = new TheComputer();
                }
                return instance;
            }
        }
    }
}
