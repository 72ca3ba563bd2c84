/*
 * Exercises BPasLicens against a LicenseServerHost whose answers carry
 * RefusingAdminService.RefusalMessage, and against an address where nothing listens. Each test
 * points the licence object's ServiceAddress at that address and tries logins or lock calls. It
 * then checks the error message, the all-licences-used flag and that the licence still reads as
 * expired. MemoryPersister keeps the reserved date in memory and counts its writes, so a test can
 * show that no reservation was stored.
 */
using System;
using System.Net;
using System.Net.Sockets;
using SolveRa;
using SolveRa.LicenseServer;
using Xunit;

// BPasLicens against the licence server stand-in, which refuses every request.
public class LicenceTests
{
    private class MemoryPersister : LicenseReservedPersister
    {
        /// <summary>
        /// Holds zero ticks, the earliest DateTime, until PersistReservedDate stores a date.
        /// </summary>
        public DateTime Reserved = new DateTime(0);
        /// <summary>
        /// Counts PersistReservedDate calls; the lock test expects it to stay 0.
        /// </summary>
        public int Writes;
        public override void PersistReservedDate(DateTime reservedTo) { Reserved = reservedTo; Writes++; }
        public override DateTime ReadReservedDate() { return Reserved; }
    }

    /// <summary>
    /// Binds port 0 so the OS picks a free loopback port, reads that port, releases it and builds a
    /// service URL on it. Nothing holds the port afterwards, so LicenseServerHost can bind it next,
    /// and the unreachable-server test gets an address with no listener.
    /// </summary>
    private static string FreeAddress()
    {
        var probe = new TcpListener(IPAddress.Loopback, 0);
        probe.Start();
        int port = ((IPEndPoint)probe.LocalEndpoint).Port;
        probe.Stop();
        return "http://127.0.0.1:" + port + "/AdminService.svc";
    }

    [Fact]
    public void LoginsAreRefusedWithTheServersMessageAndTheLicenceStaysExpired()
    {
        using (var server = new LicenseServerHost(FreeAddress()))
        {
            var licens = new BPasLicens(new MemoryPersister()) { ServiceAddress = server.Address };

            // Checked before any login: a fresh licence already counts as expired.
            Assert.True(licens.HasLicenseExpired(true));
            Assert.False(licens.AuthenticateIPUser("127.0.0.1"));
            Assert.Equal(RefusingAdminService.RefusalMessage, licens.LastErrorMessage);
            Assert.False(licens.LastErrorAllLicensesUsed);
            Assert.False(licens.AuthenticateUser("bruger@example.org", "kode"));
            Assert.Equal(RefusingAdminService.RefusalMessage, licens.LastErrorMessage);
            // Still expired after both refused logins, with true and with false as argument.
            Assert.True(licens.HasLicenseExpired(true));
            Assert.True(licens.HasLicenseExpired(false));
        }
    }

    [Fact]
    public void LockAndUnlockFailAfterARefusedLoginAndNothingIsReserved()
    {
        using (var server = new LicenseServerHost(FreeAddress()))
        {
            var persister = new MemoryPersister();
            var licens = new BPasLicens(persister) { ServiceAddress = server.Address };
            // The result is not asserted; the call only sets up the state the lock calls run in.
            licens.AuthenticateUser("bruger@example.org", "kode");

            Assert.False(licens.LockLicense(DateTime.Now.AddDays(2)));
            Assert.NotEqual("", licens.LastErrorMessage);
            Assert.False(licens.IsLicenseLocked());
            Assert.False(licens.UnlockLicense());
            Assert.NotEqual("", licens.LastErrorMessage);
            // No write shows that the failed lock stored no reserved date.
            Assert.Equal(0, persister.Writes);
        }
    }

    [Fact]
    public void AnUnreachableServerCountsAsARefusal()
    {
        // No server is started, so the call fails at the connection and must still report a
        // refusal.
        var licens = new BPasLicens(new MemoryPersister()) { ServiceAddress = FreeAddress() };

        Assert.False(licens.AuthenticateUser("bruger@example.org", "kode"));
        Assert.NotEqual("", licens.LastErrorMessage);
        Assert.False(licens.LastErrorAllLicensesUsed);
        Assert.True(licens.HasLicenseExpired(false));
    }
}
