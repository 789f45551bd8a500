/*
 * Constructs the page, building its designer-defined layout through InitializeComponent.
 */
namespace Renriren.Controls
{
    public partial class pgLogDevice
    {
        public pgLogDevice()
        {
            InitializeComponent();
        }
    }
}
