// Stand-in for the server behind the remote public services, written for this project. It serves
// the project's own KernelData.RemotePublicServices as a client-activated type over a
// GenuineTcpChannel (the channel Utility.Remoting uses) on this machine, with the binary
// formatter at full type filter level as the client sets it. The services read the databases
// shared on this machine (the machine-wide registry tree that sharing writes) and reach them
// on the local MariaDB. Run as a program it listens at the address given as its first argument,
// or at the default below, until it is stopped. A test runs it in an application domain of its
// own, as a client's proxies must not reach the server's own instances.
using System;
using System.Collections;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Serialization.Formatters;
using System.Threading;
using Belikov.GenuineChannels.GenuineTcp;
using KernelData;

namespace RemotePublicServer {

    public sealed class RemotePublicServerHost : MarshalByRefObject, IDisposable {

        public const string DefaultAddress = "tcp://127.0.0.1:2148/";

        private readonly GenuineTcpChannel mChannel;

        public RemotePublicServerHost(string address) {
            // What the data layer needs before its first call, as the client's start sets it up.
            if (ZennoLio.EventManager.DefaultInstance == null)
                ZennoLio.EventManager.DefaultInstance = new ZennoLio.EventManager();
            if (modRegistryServices.DatabaseInfoInstance == null)
                modRegistryServices.DatabaseInfoInstance = new modRegistryServices.DatabaseInfoImpl();
            var uri = new Uri(address);
            Address = address;
            var properties = new Hashtable();
            properties["name"] = "RemotePublicServer" + uri.Port;
            properties["port"] = uri.Port;
            properties["bindTo"] = uri.Host;
            // Objects handed back (the readers) are reached at the same host, not the machine's name.
            properties["machineName"] = uri.Host;
            var serverProvider = new BinaryServerFormatterSinkProvider();
            serverProvider.TypeFilterLevel = TypeFilterLevel.Full;
            mChannel = new GenuineTcpChannel(properties, new BinaryClientFormatterSinkProvider(), serverProvider);
            ChannelServices.RegisterChannel(mChannel, false);
            RemotingConfiguration.RegisterActivatedServiceType(typeof(RemotePublicServices));
        }

        public string Address { get; private set; }

        public void Dispose() {
            mChannel.StopListening(null);
            ChannelServices.UnregisterChannel(mChannel);
        }

        public static void Main(string[] args) {
            using (var host = new RemotePublicServerHost(args.Length > 0 ? args[0] : DefaultAddress)) {
                Console.WriteLine("Remote public services stand-in at " + host.Address);
                // Mono's registry keeps a key's values cached while an unclosed key object for it
                // lives, and the data layer's reads leave them to the finalizer; collecting now
                // and then lets the server see what clients share or unshare after its first read.
                while (true) {
                    Thread.Sleep(2000);
                    GC.Collect();
                    GC.WaitForPendingFinalizers();
                }
            }
        }
    }
}
