using System.ServiceModel;

namespace Renriren.Device.CumulusService
{
    /// <summary>
    /// Client of the CumulusService web service; the program never calls the service.
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")]
    public class CumulusServiceClient : ClientBase<ICumulusService>
    {
    }
}
