// Stand-in for the MSXML2 COM library (DOMDocument and its node interfaces), written for this
// project on System.Xml: the members the callers use, with MSXML's names.
using System.Collections;
using System.Runtime.InteropServices;
using System.Xml;

namespace MSXML2
{
	public interface IXMLDOMNode
	{
		IXMLDOMNamedNodeMap attributes { get; }
		object nodeTypedValue { get; set; }
		string text { get; set; }
		string nodeName { get; }
		string xml { get; }
		IXMLDOMNode appendChild(IXMLDOMNode newChild);
		IXMLDOMNode removeChild(IXMLDOMNode childNode);
		IXMLDOMNode selectSingleNode(string queryString);
		IXMLDOMNodeList selectNodes(string queryString);
	}

	public interface IXMLDOMElement : IXMLDOMNode { }

	public interface IXMLDOMNodeList : IEnumerable
	{
		int length { get; }
		IXMLDOMNode item(int index);
	}

	public interface IXMLDOMNamedNodeMap
	{
		int length { get; }
		IXMLDOMNode getNamedItem(string name);
		IXMLDOMNode setNamedItem(IXMLDOMNode newItem);
		IXMLDOMNode removeNamedItem(string name);
	}

	/// <summary>A node of the document: one wrapper class for every node type.</summary>
	public class DOMNode : IXMLDOMElement
	{
		internal readonly XmlNode Node;

		internal DOMNode(XmlNode node) { Node = node; }

		internal static DOMNode Wrap(XmlNode node) => node == null ? null : new DOMNode(node);

		public IXMLDOMNamedNodeMap attributes => Node.Attributes == null ? null : new DOMNamedNodeMap(Node.Attributes);

		public object nodeTypedValue
		{
			// This stub returns the plain text here, unlike MSXML, which converts the value by the
			// node's data type, such as bin.base64 to a byte array.
			get => text;
			set => text = value == null ? "" : value.ToString();
		}

		public string text
		{
			get => Node.InnerText;
			set => Node.InnerText = value;
		}

		public string nodeName => Node.Name;
		public string xml => Node.OuterXml;

		public IXMLDOMNode appendChild(IXMLDOMNode newChild)
		{
			Node.AppendChild(((DOMNode)newChild).Node);
			return newChild;
		}

		public IXMLDOMNode removeChild(IXMLDOMNode childNode)
		{
			Node.RemoveChild(((DOMNode)childNode).Node);
			return childNode;
		}

		public IXMLDOMNode selectSingleNode(string queryString) => Wrap(Node.SelectSingleNode(queryString));
		public IXMLDOMNodeList selectNodes(string queryString) => new DOMNodeList(Node.SelectNodes(queryString));
	}

	internal class DOMNodeList : IXMLDOMNodeList
	{
		private readonly XmlNodeList mList;

		internal DOMNodeList(XmlNodeList list) { mList = list; }

		public int length => mList.Count;
		public IXMLDOMNode item(int index) => DOMNode.Wrap(mList.Item(index));

		public IEnumerator GetEnumerator()
		{
			foreach (XmlNode node in mList) yield return DOMNode.Wrap(node);
		}
	}

	internal class DOMNamedNodeMap : IXMLDOMNamedNodeMap
	{
		private readonly XmlAttributeCollection mMap;

		internal DOMNamedNodeMap(XmlAttributeCollection map) { mMap = map; }

		public int length => mMap.Count;
		public IXMLDOMNode getNamedItem(string name) => DOMNode.Wrap(mMap.GetNamedItem(name));
		public IXMLDOMNode setNamedItem(IXMLDOMNode newItem) => DOMNode.Wrap(mMap.SetNamedItem(((DOMNode)newItem).Node));
		public IXMLDOMNode removeNamedItem(string name) => DOMNode.Wrap(mMap.RemoveNamedItem(name));
	}

	/// <summary>The document. Nodes made by createNode: type 1 an element, type 2 an attribute, 3 text.</summary>
	[ProgId("MSXML2.DOMDocument")]
	public class DOMDocument : DOMNode
	{
		public DOMDocument() : base(new XmlDocument()) { }

		private XmlDocument Document => (XmlDocument)Node;

		public bool async { get; set; }

		/// <summary>
		/// Bad XML throws XmlException here and in loadXML, unlike MSXML, where load returns false
		/// and reports through parseError.
		/// </summary>
		public bool load(object xmlSource)
		{
			Document.Load(xmlSource.ToString());
			return true;
		}

		public bool loadXML(string bstrXML)
		{
			Document.LoadXml(bstrXML);
			return true;
		}

		public void save(object destination) => Document.Save(destination.ToString());

		public IXMLDOMElement documentElement => Wrap(Document.DocumentElement);

		public IXMLDOMElement createElement(string tagName) => Wrap(Document.CreateElement(tagName));

		public IXMLDOMNode createNode(object type, string name, string namespaceURI)
		{
			switch (System.Convert.ToInt32(type))
			{
				case 2: return Wrap(Document.CreateAttribute(name, namespaceURI));
				case 3: return Wrap(Document.CreateTextNode(name));
				// Any type other than 2 or 3 makes an element in this stub, unlike MSXML, which
				// makes comments, CDATA sections and other node types by number.
				default: return Wrap(Document.CreateElement(name, namespaceURI));
			}
		}
	}
}
