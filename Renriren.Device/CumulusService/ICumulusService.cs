using System.Data;
using System.ServiceModel;

namespace Renriren.Device.CumulusService
{
    [System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")]
    [ServiceContract(ConfigurationName = "CumulusService.ICumulusService")]
    public interface ICumulusService
    {
        [OperationContract(Action = "http://tempuri.org/ICumulusService/GetDataTable", ReplyAction = "http://tempuri.org/ICumulusService/GetDataTableResponse")]
        DataTable GetDataTable(CumulusCredentials credentials, CumulusRequest request);
    }
}
