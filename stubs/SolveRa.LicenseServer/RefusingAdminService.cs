// Stand-in for the licence server behind SolveRa.bpas.IAdminService, written for this project.
// It grants nothing: every request is answered with the service's SecurityFault, so no login
// succeeds and no licence lease is handed out.
using System.ServiceModel;
using SolveRa.bpas;

namespace SolveRa.LicenseServer {

    public class RefusingAdminService : IAdminService {

        // The reason every answer carries; the client shows it as the server's message.
        public const string RefusalMessage = "Licensserveren afviser anmodningen: ingen licens kan tildeles.";

        private static FaultException<SecurityFault> Refusal() {
            return new FaultException<SecurityFault>(new SecurityFault(), RefusalMessage);
        }

        public string AuthenticateSystemUser(string username, string password) {
            throw Refusal();
        }

        public SolveRa.bpas.User AuthenticateUser(string authToken, string username, string password, string productKey, int timeoutInMinutes) {
            throw Refusal();
        }

        public bool AuthenticateIPUser(out string licenseLeaseId, string authToken, string ipaddress, string productKey, int timeoutInMinutes) {
            licenseLeaseId = null;
            throw Refusal();
        }

        public bool AuthenticateIPUserBasic(string authToken, string ipaddress, string productKey) {
            throw Refusal();
        }

        public SolveRa.bpas.User AuthenticateUserBasic(string authToken, string username, string password) {
            throw Refusal();
        }

        public bool RenewIPLicenseLease(out string licenseLeaseId, string authToken, string ipaddress, string productKey, int timeoutInMinutes, string licenseLeaseIdToRenew) {
            licenseLeaseId = null;
            throw Refusal();
        }

        public void ReleaseIPLicenseLease(string authToken, string licenseLeaseId) {
            throw Refusal();
        }

        public SolveRa.bpas.User AuthenticateUserWithAccessToAnyOfTheseProducts(string authToken, string username, string password, string[] productKeys) {
            throw Refusal();
        }

        public string GetSingleSingOnToken(string authToken, System.Guid userId, string clientIP, string productKey) {
            throw Refusal();
        }

        public SolveRa.bpas.User VerifySingleSingOnToken(string authToken, string token, string clientIP) {
            throw Refusal();
        }

        public bool RenewLicenseLease(string authToken, System.Guid userId, string productKey, int timeoutInMinutes) {
            throw Refusal();
        }

        public void ReleaseLicenseLease(string authToken, System.Guid userId, string productKey) {
            throw Refusal();
        }

        public void ResetUserPassword(string authToken, string username) {
            throw Refusal();
        }

        public bool[] UserHasAccessToProducts(string authToken, System.Guid userId, string[] productKeys) {
            throw Refusal();
        }

        public SolveRa.bpas.Product[] ProductsLicensedToUser(string authToken, System.Guid userId) {
            throw Refusal();
        }

        public bool UserHasIPAccessToProduct(string authToken, string ipaddress, string productKey) {
            throw Refusal();
        }

        public SolveRa.bpas.User[] UserSearch(string authToken, string searchString, System.Nullable<System.DateTime> createDateAfter, System.Nullable<System.DateTime> createDateBefore, bool searchDeleted) {
            throw Refusal();
        }

        public SolveRa.bpas.Company[] CompanySearch(string authToken, string searchString, System.Nullable<System.DateTime> createDateAfter, System.Nullable<System.DateTime> createDateBefore, bool searchDeleted) {
            throw Refusal();
        }

        public SolveRa.bpas.License[] CompanyLicenses(string authToken, System.Guid companyId) {
            throw Refusal();
        }

        public SolveRa.bpas.Company CompanyById(string authToken, System.Guid companyId) {
            throw Refusal();
        }

        public SolveRa.bpas.Company CompanyByIp(string authToken, string companyIp) {
            throw Refusal();
        }

        public SolveRa.bpas.User[] CompanyUsers(string authToken, System.Guid companyId) {
            throw Refusal();
        }

        public SolveRa.bpas.User UserById(string authToken, System.Guid userId) {
            throw Refusal();
        }

        public SolveRa.bpas.Product ProductById(string authToken, System.Guid productId) {
            throw Refusal();
        }

        public SolveRa.bpas.License LicenseById(string authToken, System.Guid licenseId) {
            throw Refusal();
        }

        public SolveRa.bpas.Product[] Products(string authToken) {
            throw Refusal();
        }

        public SolveRa.bpas.FaultInfo FaultInfo(string authToken, System.Guid faultId) {
            throw Refusal();
        }
    }
}
