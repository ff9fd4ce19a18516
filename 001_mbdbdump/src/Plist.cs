using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Linq;

/// <summary>
/// A plist dictionary: key(i) names Items(i). Nested dictionaries are dict, arrays are
/// iphonebackupbrowser.array, true/false are bool, every other value is its XML text.
/// </summary>
public class dict
{
	public string[] key;
	public object[] Items;
}

namespace iphonebackupbrowser
{
	public class array
	{
		public object[] Items;
	}

	/// <summary>
	/// The top dictionary of an XML property list.
	/// </summary>
	public class xdict
	{
		XElement root;

		public static xdict open(TextReader reader)
		{
			try
			{
				XDocument doc = XDocument.Load(XmlReader.Create(reader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Ignore }));
				XElement d = doc.Root.Name == "plist" ? doc.Root.Element("dict") : null;
				return d == null ? null : new xdict { root = d };
			}
			catch (XmlException)
			{
				return null;
			}
		}

		public Dictionary<string, object> toDictionary()
		{
			var d = (dict)Value(root);
			var result = new Dictionary<string, object>();
			for (int i = 0; i < d.key.Length; i++)
				result[d.key[i]] = d.Items[i];
			return result;
		}

		static object Value(XElement e)
		{
			switch (e.Name.LocalName)
			{
				case "dict":
					XElement[] kv = e.Elements().ToArray();
					return new dict
					{
						key = kv.Where((x, i) => i % 2 == 0).Select(x => x.Value).ToArray(),
						Items = kv.Where((x, i) => i % 2 == 1).Select(Value).ToArray()
					};
				case "array":
					return new array { Items = e.Elements().Select(Value).ToArray() };
				case "true":
					return true;
				case "false":
					return false;
			}
			return e.Value;
		}
	}
}
