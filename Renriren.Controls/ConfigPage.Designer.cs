using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class ConfigPage {
        public ConfigPage()
        {
             
        }
    }
}
