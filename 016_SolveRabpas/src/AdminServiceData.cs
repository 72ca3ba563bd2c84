// The data and fault classes that SolveRa.bpas.IAdminService carries. Only the members the
// licence client reads are declared.
using System.Runtime.Serialization;

namespace SolveRa.bpas {

    [DataContract]
    public class User {
        // RenewLicenseLease and ReleaseLicenseLease name the user by this id.
        [DataMember]
        public System.Guid Id { get; set; }
    }

    [DataContract]
    public class Company {
    }

    [DataContract]
    public class Product {
    }

    [DataContract]
    public class License {
    }

    [DataContract]
    public class FaultInfo {
    }

    // The faults the service raises; the refusal text travels as the fault's reason.
    [DataContract(Namespace = "http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultContracts")]
    public class DataFault {
    }

    [DataContract(Namespace = "http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultContracts")]
    public class SystemFault {
    }

    [DataContract(Namespace = "http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultContracts")]
    public class SecurityFault {
    }

    // A LicenseFault means that no licence of the product is free.
    [DataContract(Namespace = "http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultContracts")]
    public class LicenseFault {
    }
}
