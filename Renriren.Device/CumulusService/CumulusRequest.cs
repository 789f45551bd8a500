namespace Renriren.Device.CumulusService
{
    /// <summary>
    /// Request argument of the CumulusService web service; the program sends no fields.
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")]
    public class CumulusRequest
    {
    }
}
