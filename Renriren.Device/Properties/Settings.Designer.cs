using System.CodeDom.Compiler;

namespace Renriren.Device.Properties
{
    [System.Runtime.CompilerServices.CompilerGenerated()]
    [GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0")]
    internal sealed class Settings
    {
        public Settings()
        {
        }
    }
}
