// Stand-in for the licence server behind SolveRa.bpas.IAdminService, written for this project.
// Hosts RefusingAdminService over plain HTTP (BasicHttpBinding) on this machine. Run as a
// program it listens at the address given as its first argument, or at the licence client's
// default address, until it is stopped.
using System;
using System.ServiceModel;
using System.Threading;
using SolveRa.bpas;

namespace SolveRa.LicenseServer {

    public sealed class LicenseServerHost : IDisposable {

        public const string DefaultAddress = "http://127.0.0.1:2146/AdminService.svc";

        private readonly ServiceHost mHost;

        public LicenseServerHost(string address) {
            Address = address;
            mHost = new ServiceHost(typeof(RefusingAdminService));
            mHost.AddServiceEndpoint(typeof(IAdminService), new BasicHttpBinding(), new Uri(address));
            mHost.Open();
        }

        public string Address { get; private set; }

        public void Dispose() {
            mHost.Close();
        }

        public static void Main(string[] args) {
            using (var host = new LicenseServerHost(args.Length > 0 ? args[0] : DefaultAddress)) {
                Console.WriteLine("Licence server stand-in (refuses every request) at " + host.Address);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
