/*
 * Turns binary plist bytes into XML plist bytes. The trailer locates the offset table, every
 * object offset is read into offsets, and Element walks the object graph from the top object,
 * recursing through array and dict references. Each call builds its own instance, so data, offsets
 * and refSize are shared only within one conversion.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Linq;

namespace iphonebackupbrowser
{
	/// <summary>
	/// Converts a binary property list ("bplist00") into the XML property list form.
	/// </summary>
	public class BinaryPlist
	{
		byte[] data;
		long[] offsets;
		int refSize;

		public static void bplist2xml(string path, ref byte[] xml, bool flag)
		{
			byte[] b = File.ReadAllBytes(path);
			bplist2xml(b, b.Length, ref xml, flag);
		}

		public static void bplist2xml(byte[] data, int length, ref byte[] xml, bool flag)
		{
			xml = null;
			// Needs the 8-byte header plus the 32-byte trailer. Otherwise xml stays null, which a
			// caller can test to fall back to the input bytes.
			if (data == null || length < 40 || Encoding.ASCII.GetString(data, 0, 8) != "bplist00")
				return;
			// trailer (last 32 bytes): offset size, object reference size, object count, top object, offset table start
			int t = length - 32;
			var p = new BinaryPlist { data = data, refSize = data[t + 7] };
			int offSize = data[t + 6];
			long count = p.Int(t + 8, 8), top = p.Int(t + 16, 8), table = p.Int(t + 24, 8);
			p.offsets = new long[count];
			for (long i = 0; i < count; i++)
				p.offsets[i] = p.Int(table + i * offSize, offSize);

			var doc = new XDocument(
				new XDocumentType("plist", "-//Apple//DTD PLIST 1.0//EN", "http://www.apple.com/DTDs/PropertyList-1.0.dtd", null),
				new XElement("plist", new XAttribute("version", "1.0"), p.Element(top)));
			using (var ms = new MemoryStream())
			{
				using (var w = XmlWriter.Create(ms, new XmlWriterSettings { Encoding = new UTF8Encoding(false), Indent = true, IndentChars = "\t" }))
					doc.Save(w);
				xml = ms.ToArray();
			}
		}

		/// <summary>
		/// Reads size bytes as a big-endian number: the bytes 01 02 give 0x0102 = 258.
		/// </summary>
		long Int(long pos, int size)
		{
			long v = 0;
			for (int i = 0; i < size; i++)
				v = (v << 8) | data[pos + i];
			return v;
		}

		XElement Element(long obj)
		{
			long pos = offsets[obj];
			// The marker byte holds the type in its high nibble and a size or count in its low
			// nibble; 0x23, for example, is a real of 1 << 3 = 8 bytes, read as a double.
			int type = data[pos] >> 4, info = data[pos] & 0xF;
			switch (type)
			{
				case 0x0:
					return new XElement(info == 0x9 ? "true" : info == 0x8 ? "false" : "string");
				case 0x1:
					int size = 1 << info;
					string text = size == 16 ? ((ulong)Int(pos + 9, 8)).ToString()
						: size == 8 ? Int(pos + 1, 8).ToString() : Int(pos + 1, size).ToString();
					return new XElement("integer", text);
				case 0x2:
					double d = info == 2 ? BitConverter.ToSingle(BitConverter.GetBytes((int)Int(pos + 1, 4)), 0)
						: BitConverter.Int64BitsToDouble(Int(pos + 1, 8));
					return new XElement("real", d.ToString("R", CultureInfo.InvariantCulture));
				case 0x3:
					DateTime date = new DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(BitConverter.Int64BitsToDouble(Int(pos + 1, 8)));
					return new XElement("date", date.ToString("yyyy-MM-dd'T'HH:mm:ss'Z'", CultureInfo.InvariantCulture));
			}
			long n = info;
			pos++;
			// A low nibble of 0xF means the count follows as an integer object: 0x5F 0x10 0x20
			// gives lenSize 1 and an ASCII string of 32 bytes.
			if (info == 0xF)
			{
				int lenSize = 1 << (data[pos] & 0xF);
				n = Int(pos + 1, lenSize);
				pos += 1 + lenSize;
			}
			switch (type)
			{
				case 0x4:
					return new XElement("data", Convert.ToBase64String(data, (int)pos, (int)n));
				case 0x5:
					return new XElement("string", Encoding.ASCII.GetString(data, (int)pos, (int)n));
				case 0x6:
					return new XElement("string", Encoding.BigEndianUnicode.GetString(data, (int)pos, (int)n * 2));
				case 0xA:
					return new XElement("array", Enumerable.Range(0, (int)n).Select(i => Element(Int(pos + i * refSize, refSize))));
				case 0xD:
					// A dict stores n key references followed by n value references. Each key
					// becomes a key element holding the referenced string's text, placed just
					// before its value.
					return new XElement("dict", Enumerable.Range(0, (int)n).SelectMany(i => new[] {
						new XElement("key", Element(Int(pos + i * refSize, refSize)).Value),
						Element(Int(pos + (n + i) * refSize, refSize)) }));
			}
			throw new InvalidDataException("unsupported binary plist object type 0x" + type.ToString("X"));
		}
	}
}
