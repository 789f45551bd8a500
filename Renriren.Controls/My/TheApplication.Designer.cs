namespace Renriren.Controls.My
{
    internal class TheApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    {
        private static TheApplication instance;

        public TheApplication()
        {
        }

        public static TheApplication Application
        {
            get
            {
                if (instance == null)
                {
                    instance = new TheApplication();
                }
                return instance;
            }
        }
    }
}
