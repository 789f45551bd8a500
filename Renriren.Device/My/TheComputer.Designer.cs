#region Control generated code

namespace Renriren.Device.My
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

#endregion
