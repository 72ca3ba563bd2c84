// The BPas licence client. It logs this workstation in at the licence server (IAdminService,
// reached over HTTP at the address in the appSettings key BPasAdminServiceAddress), holds the
// licence lease the server grants, renews it while the program runs, gives it back on exit and
// can lock it to this machine up to a chosen date. Without a lease granted by the server the
// licence counts as expired.
using System;
using System.Configuration;
using System.ServiceModel;
using SolveRa.bpas;

namespace SolveRa {

    public class BPasLicens {

        public enum LogGroup {
            Licens,
            Error
        }

        public class LogEventArgs : EventArgs {
            public readonly string message;
            public readonly LogGroup group;

            public LogEventArgs(string message, LogGroup group) {
                this.message = message;
                this.group = group;
            }
        }

        // Raised for every answer of the licence server.
        public event EventHandler<LogEventArgs> LogMessage;

        public const string DefaultServiceAddress = "http://127.0.0.1:2146/AdminService.svc";

        // Minutes a lease is asked for; it is renewed once less than half of it is left.
        private const int LeaseMinutes = 10;

        private readonly LicenseReservedPersister mPersister;
        private readonly string mAuthToken;
        private readonly string mProductKey;

        // The lease held: mUser after a user login, mLeaseId (with mIPAddress) after an IP login.
        private User mUser;
        private string mLeaseId;
        private string mIPAddress;
        private DateTime mLeaseEnds;

        public BPasLicens(LicenseReservedPersister persister) {
            mPersister = persister;
            ServiceAddress = ConfigurationManager.AppSettings["BPasAdminServiceAddress"] ?? DefaultServiceAddress;
            mAuthToken = ConfigurationManager.AppSettings["BPasAuthToken"] ?? "";
            mProductKey = ConfigurationManager.AppSettings["BPasProductKey"] ?? "";
            LastErrorMessage = "";
        }

        public string ServiceAddress { get; set; }

        public string LastErrorMessage { get; private set; }

        // True when the server's last refusal said that every licence of the product is in use.
        public bool LastErrorAllLicensesUsed { get; private set; }

        // This program is the licensed edition, never a study version, so the licence is always checked.
        public bool ValidStudyVersion {
            get { return false; }
        }

        public bool AuthenticateUser(string user, string password) {
            User granted = null;
            DateTime asked = DateTime.Now;
            if (!Ask("Log ind som " + user, s => (granted = s.AuthenticateUser(mAuthToken, user, password, mProductKey, LeaseMinutes)) != null)) {
                return false;
            }
            mUser = granted;
            mLeaseId = null;
            mLeaseEnds = asked.AddMinutes(LeaseMinutes);
            return true;
        }

        public bool AuthenticateIPUser(string ip) {
            string leaseId = null;
            DateTime asked = DateTime.Now;
            if (!Ask("Log ind fra IP-adresse " + ip, s => s.AuthenticateIPUser(out leaseId, mAuthToken, ip, mProductKey, LeaseMinutes))) {
                return false;
            }
            mUser = null;
            mLeaseId = leaseId;
            mIPAddress = ip;
            mLeaseEnds = asked.AddMinutes(LeaseMinutes);
            return true;
        }

        // The lease held is renewed the way it was granted, whichever login the caller prefers.
        public bool HasLicenseExpired(bool preferIPLogin) {
            if (!HoldsLease()) {
                return true;
            }
            if (mLeaseEnds - DateTime.Now < TimeSpan.FromMinutes(LeaseMinutes / 2.0)) {
                Renew(LeaseMinutes);
            }
            if (DateTime.Now < mLeaseEnds) {
                return false;
            }
            mUser = null;
            mLeaseId = null;
            return true;
        }

        public bool IsLicenseLocked() {
            return mPersister.ReadReservedDate() > DateTime.Now;
        }

        // Asks the server to extend the lease held up to reservedTo and remembers that date.
        public bool LockLicense(DateTime reservedTo) {
            if (!Renew((int)Math.Ceiling((reservedTo - DateTime.Now).TotalMinutes))) {
                return false;
            }
            mPersister.PersistReservedDate(reservedTo);
            return true;
        }

        // Gives the lease held back to the server and ends any lock.
        public bool UnlockLicense() {
            bool released;
            if (!HoldsLease()) {
                SetError("Der er ingen licens at give tilbage.", false);
                return false;
            } else if (mUser != null) {
                released = Ask("Giv licens tilbage", s => { s.ReleaseLicenseLease(mAuthToken, mUser.Id, mProductKey); return true; });
            } else {
                released = Ask("Giv licens tilbage", s => { s.ReleaseIPLicenseLease(mAuthToken, mLeaseId); return true; });
            }
            if (released) {
                mUser = null;
                mLeaseId = null;
                mPersister.PersistReservedDate(new DateTime(0));
            }
            return released;
        }

        private bool HoldsLease() {
            return mUser != null || mLeaseId != null;
        }

        private bool Renew(int minutes) {
            DateTime asked = DateTime.Now;
            bool renewed;
            if (!HoldsLease()) {
                SetError("Der er ingen licens at forny.", false);
                return false;
            } else if (mUser != null) {
                renewed = Ask("Forny licens", s => s.RenewLicenseLease(mAuthToken, mUser.Id, mProductKey, minutes));
            } else {
                string leaseId = null;
                renewed = Ask("Forny licens", s => s.RenewIPLicenseLease(out leaseId, mAuthToken, mIPAddress, mProductKey, minutes, mLeaseId));
                if (renewed) {
                    mLeaseId = leaseId;
                }
            }
            if (renewed) {
                mLeaseEnds = asked.AddMinutes(minutes);
            }
            return renewed;
        }

        // Sends one request to the licence server; a fault or a lost connection counts as a refusal.
        private bool Ask(string request, Func<IAdminService, bool> send) {
            var factory = new ChannelFactory<IAdminService>(new BasicHttpBinding(), new EndpointAddress(ServiceAddress));
            try {
                bool granted = send(factory.CreateChannel());
                factory.Close();
                if (granted) {
                    LastErrorMessage = "";
                    LastErrorAllLicensesUsed = false;
                    Log(request + ": givet", LogGroup.Licens);
                } else {
                    SetError("Licensserveren gav ingen licens.", false);
                    Log(request + ": afvist", LogGroup.Error);
                }
                return granted;
            } catch (FaultException<LicenseFault> ex) {
                SetError(ex.Message, true);
            } catch (CommunicationException ex) {
                SetError(ex.Message, false);
            } catch (TimeoutException ex) {
                SetError(ex.Message, false);
            }
            factory.Abort();
            Log(request + ": " + LastErrorMessage, LogGroup.Error);
            return false;
        }

        private void SetError(string message, bool allLicensesUsed) {
            LastErrorMessage = message;
            LastErrorAllLicensesUsed = allLicensesUsed;
        }

        private void Log(string message, LogGroup group) {
            EventHandler<LogEventArgs> handler = LogMessage;
            if (handler != null) {
                handler(this, new LogEventArgs(message, group));
            }
        }
    }
}
