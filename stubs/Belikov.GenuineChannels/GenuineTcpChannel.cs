// Stand-in for Belikov.GenuineChannels' GenuineTcpChannel, written for this project: a TCP
// remoting channel on System.Runtime.Remoting's TcpChannel.
using System.Collections;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;

namespace Belikov.GenuineChannels.GenuineTcp
{
	public class GenuineTcpChannel : TcpChannel
	{
		public GenuineTcpChannel(IDictionary properties, IClientChannelSinkProvider clientSinkProvider, IServerChannelSinkProvider serverSinkProvider)
			: base(ToTcpProperties(properties), clientSinkProvider, serverSinkProvider)
		{
		}

		// TcpChannel knows no message size limits; the invocation timeout (milliseconds) becomes its timeout.
		private static IDictionary ToTcpProperties(IDictionary properties)
		{
			Hashtable tcp = new Hashtable();
			foreach (DictionaryEntry entry in properties)
			{
				string key = (string)entry.Key;
				if (key == "InvocationTimeout")
					tcp["timeout"] = entry.Value;
				else if (key != "MaxContentSize" && key != "MaxTotalSize")
					tcp[key] = entry.Value;
			}
			return tcp;
		}
	}
}
