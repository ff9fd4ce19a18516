/*
 * Parses a Manifest.mbdb file into records. After the 6-byte signature, records follow back to
 * back until the end of the data, each made of five length-prefixed fields, a 40-byte fixed block
 * and its properties. Every record's Key is computed here from Domain and Path.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace mbdbdump
{
	/// <summary>
	/// One record of Manifest.mbdb. Key is the name of the stored file: SHA-1 hex of "Domain-Path".
	/// </summary>
	class MBFileRecord
	{
		public string Domain, Path, LinkTarget, Key;
		public byte[] DataHash, EncryptionKey;
		public ushort Mode;
		public long Inode, FileLength;
		public uint UserId, GroupId, MTime, ATime, CTime;
		public byte Flag;
		public Dictionary<string, byte[]> Properties = new Dictionary<string, byte[]>();
	}

	static class mbdb
	{
		public static List<MBFileRecord> ReadMBDB(string fileName)
		{
			byte[] b = File.ReadAllBytes(fileName);
			if (b.Length < 6 || Encoding.ASCII.GetString(b, 0, 6) != "mbdb\x05\x00")
				throw new InvalidDataException("not a Manifest.mbdb: " + fileName);
			var records = new List<MBFileRecord>();
			int p = 6;
			using (SHA1 sha = SHA1.Create())
				while (p < b.Length)
				{
					var r = new MBFileRecord();
					r.Domain = Str(b, ref p);
					r.Path = Str(b, ref p);
					r.LinkTarget = Str(b, ref p);
					r.DataHash = Bytes(b, ref p);
					r.EncryptionKey = Bytes(b, ref p);
					// The fixed block is big-endian: mode, inode, user, group, three times,
					// length, flag and property count sit at offsets 0 through 39.
					r.Mode = BigEndianBitConverter.ToUInt16(b, p);
					r.Inode = BigEndianBitConverter.ToInt64(b, p + 2);
					r.UserId = BigEndianBitConverter.ToUInt32(b, p + 10);
					r.GroupId = BigEndianBitConverter.ToUInt32(b, p + 14);
					r.MTime = BigEndianBitConverter.ToUInt32(b, p + 18);
					r.ATime = BigEndianBitConverter.ToUInt32(b, p + 22);
					r.CTime = BigEndianBitConverter.ToUInt32(b, p + 26);
					r.FileLength = BigEndianBitConverter.ToInt64(b, p + 30);
					r.Flag = b[p + 38];
					int count = b[p + 39];
					p += 40;
					for (int i = 0; i < count; i++)
						r.Properties[Str(b, ref p) ?? ""] = Bytes(b, ref p);
					// A null Domain or Path concatenates as empty, so a record with domain D and a
					// null path hashes "D-".
					byte[] hash = sha.ComputeHash(Encoding.UTF8.GetBytes(r.Domain + "-" + r.Path));
					// BitConverter gives "0A-1B-..."; dropping the dashes leaves 40 lowercase hex
					// digits.
					r.Key = BitConverter.ToString(hash).Replace("-", "").ToLowerInvariant();
					records.Add(r);
				}
			return records;
		}

		// a big-endian u16 length, then the bytes; length 0xFFFF stands for none (null)
		static byte[] Bytes(byte[] b, ref int p)
		{
			int len = BigEndianBitConverter.ToUInt16(b, p);
			p += 2;
			// For the null case only the two length bytes are consumed.
			if (len == 0xFFFF)
				return null;
			byte[] s = new byte[len];
			Buffer.BlockCopy(b, p, s, 0, len);
			p += len;
			return s;
		}

		static string Str(byte[] b, ref int p)
		{
			byte[] s = Bytes(b, ref p);
			return s == null ? null : Encoding.UTF8.GetString(s);
		}
	}
}
