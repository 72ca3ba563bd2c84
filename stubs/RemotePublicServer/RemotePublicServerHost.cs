// Stand-in for the server behind the remote public services, written for this project. It serves
// the project's own KernelData.RemotePublicServices as a client-activated type over a
// GenuineTcpChannel (the channel Utility.Remoting uses) on this machine, with the binary
// formatter at full type filter level. The services read the databases
// shared on this machine (the machine-wide registry tree that sharing writes) and reach them
// on the local MariaDB. Run as a program it listens at the address given as its first argument,
// or at the default below, until it is stopped. A test runs it in an application domain of its
// own, as a client's proxies must not reach the server's own instances.
using System;
using System.Collections;
using System.Runtime.Remoting;
using System.IO;
using System.Reflection;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Messaging;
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
            mChannel = new GenuineTcpChannel(properties, new BinaryClientFormatterSinkProvider(), new FreshRegistrySinkProvider(serverProvider));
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
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }

    // Mono keeps a registry key's values in memory once this process has read them (its
    // KeyHandler caches, which the data layer's unclosed keys never release), so what clients
    // share, unshare or change on this machine after the server's first read would stay unseen.
    // This sink empties those caches before each call is handled, so each call reads the
    // registry's files as they are; elsewhere than Mono it does nothing.
    internal sealed class FreshRegistrySinkProvider : IServerChannelSinkProvider {
        private readonly IServerChannelSinkProvider mNext;

        public FreshRegistrySinkProvider(IServerChannelSinkProvider next) { mNext = next; }

        public IServerChannelSinkProvider Next { get { return mNext; } set { } }

        public void GetChannelData(IChannelDataStore channelData) { }

        public IServerChannelSink CreateSink(IChannelReceiver channel) {
            return new FreshRegistrySink(mNext.CreateSink(channel));
        }
    }

    internal sealed class FreshRegistrySink : IServerChannelSink {
        private static readonly Type KeyHandler = typeof(Microsoft.Win32.RegistryKey).Assembly.GetType("Microsoft.Win32.KeyHandler");
        private readonly IServerChannelSink mNext;

        public FreshRegistrySink(IServerChannelSink next) { mNext = next; }

        public IServerChannelSink NextChannelSink { get { return mNext; } }

        public IDictionary Properties { get { return null; } }

        private static void ForgetRegistry() {
            if (KeyHandler == null)
                return;
            lock (KeyHandler) {
                foreach (string name in new[] { "dir_to_handler", "key_to_handler" }) {
                    FieldInfo field = KeyHandler.GetField(name, BindingFlags.Static | BindingFlags.NonPublic);
                    if (field != null)
                        ((Hashtable)field.GetValue(null)).Clear();
                }
            }
        }

        public ServerProcessing ProcessMessage(IServerChannelSinkStack sinkStack, IMessage requestMsg, ITransportHeaders requestHeaders, Stream requestStream,
                                               out IMessage responseMsg, out ITransportHeaders responseHeaders, out Stream responseStream) {
            ForgetRegistry();
            return mNext.ProcessMessage(sinkStack, requestMsg, requestHeaders, requestStream, out responseMsg, out responseHeaders, out responseStream);
        }

        public void AsyncProcessResponse(IServerResponseChannelSinkStack sinkStack, object state, IMessage msg, ITransportHeaders headers, Stream stream) {
            throw new NotSupportedException();
        }

        public Stream GetResponseStream(IServerResponseChannelSinkStack sinkStack, object state, IMessage msg, ITransportHeaders headers) {
            return null;
        }
    }
}
