namespace SolveRa.bpas {
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://localhost:2146/AdminService.svc", ConfigurationName="bpas.IAdminService")]
    public interface IAdminService {

        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateSystemUserDataFaultF" +
            "ault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultCo" +
            "ntracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateSystemUserSystem" +
            "FaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateSystemUserSecurit" +
            "yFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateSystemUser", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateSystemUserResponse")]
        string AuthenticateSystemUser(string username, string password);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUser", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserSecurityFau" +
            "ltFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserDataFaul" +
            "tFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Fau" +
            "ltContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.LicenseFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserLicense" +
            "FaultFault", Name="LicenseFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servi" +
            "ce.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserSystemFa" +
            "ultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service." +
            "FaultContracts")]
        SolveRa.bpas.User AuthenticateUser(string authToken, string username, string password, string productKey, int timeoutInMinutes);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUser", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserSecuri" +
            "tyFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Se" +
            "rvice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserSyste" +
            "mFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserDataF" +
            "aultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.LicenseFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserLicens" +
            "eFaultFault", Name="LicenseFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        bool AuthenticateIPUser(out string licenseLeaseId, string authToken, string ipaddress, string productKey, int timeoutInMinutes);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserBasicSe" +
            "curityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admi" +
            "n.Service.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserBasicSy" +
            "stemFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Ser" +
            "vice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserBasicDa" +
            "taFaultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserBasic", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateIPUserBasicResponse")]
        bool AuthenticateIPUserBasic(string authToken, string ipaddress, string productKey);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserBasicSy" +
            "stemFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Ser" +
            "vice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserBasicSe" +
            "curityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admi" +
            "n.Service.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserBasicDa" +
            "taFaultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserBasic", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserBasicResponse")]
        SolveRa.bpas.User AuthenticateUserBasic(string authToken, string username, string password);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewIPLicenseLeaseSystem" +
            "FaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewIPLicenseLeaseSecur" +
            "ityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.S" +
            "ervice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewIPLicenseLeaseDataFa" +
            "ultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/RenewIPLicenseLease", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/RenewIPLicenseLeaseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.LicenseFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewIPLicenseLeaseLicense" +
            "FaultFault", Name="LicenseFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servi" +
            "ce.FaultContracts")]
        bool RenewIPLicenseLease(out string licenseLeaseId, string authToken, string ipaddress, string productKey, int timeoutInMinutes, string licenseLeaseIdToRenew);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseIPLicenseLease", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/ReleaseIPLicenseLeaseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseIPLicenseLeaseSyste" +
            "mFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseIPLicenseLeaseData" +
            "FaultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseIPLicenseLeaseSecu" +
            "rityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Se" +
            "rvice.FaultContracts")]
        void ReleaseIPLicenseLease(string authToken, string licenseLeaseId);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserWithAccessToAnyOfTh" +
            "eseProducts", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserWithAccessToAnyOfTh" +
            "eseProductsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserWithAcce" +
            "ssToAnyOfTheseProductsDataFaultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Byggece" +
            "ntrum.Bpas.Admin.Service.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserWithAcce" +
            "ssToAnyOfTheseProductsSystemFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Byg" +
            "gecentrum.Bpas.Admin.Service.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/AuthenticateUserWithAcce" +
            "ssToAnyOfTheseProductsSecurityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK." +
            "Elmelor.Bpas.Admin.Service.FaultContracts")]
        SolveRa.bpas.User AuthenticateUserWithAccessToAnyOfTheseProducts(string authToken, string username, string password, string[] productKeys);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/GetSingleSingOnToken", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/GetSingleSingOnTokenResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/GetSingleSingOnTokenDataFa" +
            "ultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Fau" +
            "ltContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.LicenseFault), Action="http://localhost:2146/AdminService.svc/IAdminService/GetSingleSingOnTokenLicense" +
            "FaultFault", Name="LicenseFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servi" +
            "ce.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/GetSingleSingOnTokenSystem" +
            "FaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/GetSingleSingOnTokenSecuri" +
            "tyFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Se" +
            "rvice.FaultContracts")]
        string GetSingleSingOnToken(string authToken, System.Guid userId, string clientIP, string productKey);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/VerifySingleSingOnTokenDataF" +
            "aultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/VerifySingleSingOnToken" +
            "SecurityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Adm" +
            "in.Service.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/VerifySingleSingOnTokenSys" +
            "temFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/VerifySingleSingOnToken", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/VerifySingleSingOnTokenResponse")]
        SolveRa.bpas.User VerifySingleSingOnToken(string authToken, string token, string clientIP);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/RenewLicenseLease", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/RenewLicenseLeaseResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewLicenseLeaseDataFault" +
            "Fault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.LicenseFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewLicenseLeaseLicen" +
            "seFaultFault", Name="LicenseFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewLicenseLeaseSystemF" +
            "aultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service" +
            ".FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/RenewLicenseLeaseSecurit" +
            "yFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        bool RenewLicenseLease(string authToken, System.Guid userId, string productKey, int timeoutInMinutes);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseLicenseLeaseSecuri" +
            "tyFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Se" +
            "rvice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseLicenseLeaseDataFa" +
            "ultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseLicenseLeaseSystem" +
            "FaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/ReleaseLicenseLease", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/ReleaseLicenseLeaseResponse")]
        void ReleaseLicenseLease(string authToken, System.Guid userId, string productKey);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ResetUserPasswordSecurityFa" +
            "ultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/ResetUserPassword", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/ResetUserPasswordResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ResetUserPasswordDataFault" +
            "Fault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ResetUserPasswordSystem" +
            "FaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        void ResetUserPassword(string authToken, string username);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasAccessToProducts", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/UserHasAccessToProductsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasAccessToProductsSy" +
            "stemFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Ser" +
            "vice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasAccessToProducts" +
            "DataFaultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servi" +
            "ce.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasAccessToProduct" +
            "sSecurityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.A" +
            "dmin.Service.FaultContracts")]
        bool[] UserHasAccessToProducts(string authToken, System.Guid userId, string[] productKeys);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/ProductsLicensedToUser", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/ProductsLicensedToUserResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductsLicensedToUserSe" +
            "curityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admi" +
            "n.Service.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductsLicensedToUserSys" +
            "temFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductsLicensedToUserDat" +
            "aFaultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service" +
            ".FaultContracts")]
        SolveRa.bpas.Product[] ProductsLicensedToUser(string authToken, System.Guid userId);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasIPAccessToProductDataFaul" +
            "tFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasIPAccessToProduct", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/UserHasIPAccessToProductResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasIPAccessToProductSys" +
            "temFaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserHasIPAccessToProduct" +
            "SecurityFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Ad" +
            "min.Service.FaultContracts")]
        bool UserHasIPAccessToProduct(string authToken, string ipaddress, string productKey);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserSearchSecurityFaultF" +
            "ault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserSearchDataFaultFaul" +
            "t", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultCo" +
            "ntracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserSearchSystemFaultF" +
            "ault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/UserSearch", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/UserSearchResponse")]
        SolveRa.bpas.User[] UserSearch(string authToken, string searchString, System.Nullable<System.DateTime> createDateAfter, System.Nullable<System.DateTime> createDateBefore, bool searchDeleted);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/CompanySearch", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/CompanySearchResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanySearchDataFaultF" +
            "ault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanySearchSecurit" +
            "yFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Serv" +
            "ice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanySearchSystemF" +
            "aultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service" +
            ".FaultContracts")]
        SolveRa.bpas.Company[] CompanySearch(string authToken, string searchString, System.Nullable<System.DateTime> createDateAfter, System.Nullable<System.DateTime> createDateBefore, bool searchDeleted);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyLicenses", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/CompanyLicensesResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyLicensesDataFault" +
            "Fault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyLicensesSecuri" +
            "tyFaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Se" +
            "rvice.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyLicensesSystem" +
            "FaultFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        SolveRa.bpas.License[] CompanyLicenses(string authToken, System.Guid companyId);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyById", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIdResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIdSecurityFault" +
            "Fault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIdSystemFault" +
            "Fault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIdDataFaultFa" +
            "ult", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        SolveRa.bpas.Company CompanyById(string authToken, System.Guid companyId);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIpSystemFaultFaul" +
            "t", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Fault" +
            "Contracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIp", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIpResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIpSecurityFault" +
            "Fault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyByIpDataFaultFau" +
            "lt", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultC" +
            "ontracts")]
        SolveRa.bpas.Company CompanyByIp(string authToken, string companyIp);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyUsers", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/CompanyUsersResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyUsersSecurityFaul" +
            "tFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service" +
            ".FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyUsersSystemFau" +
            "ltFault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service" +
            ".FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/CompanyUsersDataFaultFa" +
            "ult", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        SolveRa.bpas.User[] CompanyUsers(string authToken, System.Guid companyId);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/UserById", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/UserByIdResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserByIdDataFaultFault" +
            "", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultCont" +
            "racts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserByIdSecurityFaultF" +
            "ault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/UserByIdSystemFaultF" +
            "ault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        SolveRa.bpas.User UserById(string authToken, System.Guid userId);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/ProductById", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/ProductByIdResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductByIdSystemFaultF" +
            "ault", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductByIdSecurity" +
            "FaultFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servi" +
            "ce.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductByIdDataFaultF" +
            "ault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        SolveRa.bpas.Product ProductById(string authToken, System.Guid productId);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/LicenseByIdSystemFaultFault" +
            "", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultCo" +
            "ntracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/LicenseByIdSecurityFau" +
            "ltFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/LicenseByIdDataFaultFa" +
            "ult", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/LicenseById", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/LicenseByIdResponse")]
        SolveRa.bpas.License LicenseById(string authToken, System.Guid licenseId);
        
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductsSystemFaultFault" +
            "", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultCo" +
            "ntracts")]
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/Products", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/ProductsResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductsDataFaultFault", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/ProductsSecurityFault" +
            "Fault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.F" +
            "aultContracts")]
        SolveRa.bpas.Product[] Products(string authToken);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://localhost:2146/AdminService.svc/IAdminService/FaultInfo", ReplyAction="http://localhost:2146/AdminService.svc/IAdminService/FaultInfoResponse")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SystemFault), Action="http://localhost:2146/AdminService.svc/IAdminService/FaultInfoSystemFaultFa" +
            "ult", Name="SystemFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.Faul" +
            "tContracts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.DataFault), Action="http://localhost:2146/AdminService.svc/IAdminService/FaultInfoDataFaultFault" +
            "", Name="DataFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Service.FaultCont" +
            "racts")]
        [System.ServiceModel.FaultContractAttribute(typeof(SolveRa.bpas.SecurityFault), Action="http://localhost:2146/AdminService.svc/IAdminService/FaultInfoSecurityFau" +
            "ltFault", Name="SecurityFault", Namespace="http://schemas.datacontract.org/2004/07/DK.Elmelor.Bpas.Admin.Servic" +
            "e.FaultContracts")]
        SolveRa.bpas.FaultInfo FaultInfo(string authToken, System.Guid faultId);
    }
}
