using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using mbdbdump;

namespace iphonebackupbrowser
{
	public class iPhoneBackup
	{
		public string DeviceName, LastBackupDate;
	}

	public class iPhoneBackupApp
	{
		public string Name, DisplayName;
	}

	public class iPhoneBackupFile
	{
		public string Key, Path, ModificationTime;
		public long FileLength;
	}

	/// <summary>
	/// Reads an iTunes backup folder: Info.plist, Manifest.mbdb and the files stored under their keys.
	/// The records of the last folder read are kept for the next calls on the same folder.
	/// </summary>
	public class Form1
	{
		string recordsDir;
		List<MBFileRecord> records;

		public iPhoneBackup getBackupInfo(string dirPath)
		{
			Dictionary<string, object> info = ReadInfo(dirPath);
			return new iPhoneBackup
			{
				DeviceName = Get(info, "Device Name") as string ?? Get(info, "Display Name") as string ?? "",
				LastBackupDate = Get(info, "Last Backup Date") as string ?? ""
			};
		}

		/// <summary>
		/// One app per AppDomain-bundle id, plus "System" for all other domains; null when the folder holds no readable Manifest.mbdb.
		/// </summary>
		public iPhoneBackupApp[] getBackupAppList(string dirPath)
		{
			try
			{
				records = mbdb.ReadMBDB(Path.Combine(dirPath, "Manifest.mbdb"));
				recordsDir = dirPath;
			}
			catch (Exception)
			{
				recordsDir = null;
				return null;
			}
			dict apps = Get(ReadInfo(dirPath), "Applications") as dict;
			var list = new List<iPhoneBackupApp> { new iPhoneBackupApp { Name = "System", DisplayName = "System" } };
			foreach (string domain in records.Select(r => r.Domain).Where(d => d.StartsWith("AppDomain-")).Distinct())
			{
				string id = domain.Substring("AppDomain-".Length);
				list.Add(new iPhoneBackupApp { Name = id, DisplayName = AppName(apps, id) ?? id });
			}
			return list.ToArray();
		}

		/// <summary>
		/// The regular files of the app's domains; empty for no app.
		/// </summary>
		public iPhoneBackupFile[] getBackupFiles(iPhoneBackupApp app, string dirPath)
		{
			if (app == null)
				return new iPhoneBackupFile[0];
			if (recordsDir != dirPath)
			{
				records = mbdb.ReadMBDB(Path.Combine(dirPath, "Manifest.mbdb"));
				recordsDir = dirPath;
			}
			DateTime unixEpoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
			return records
				.Where(r => (r.Mode & 0xF000) == 0x8000 && !string.IsNullOrEmpty(r.Path)
					&& (app.Name == "System" ? !r.Domain.StartsWith("AppDomain-") : r.Domain == "AppDomain-" + app.Name))
				.Select(r => new iPhoneBackupFile
				{
					Key = r.Key,
					Path = r.Path,
					FileLength = r.FileLength,
					ModificationTime = unixEpoch.AddSeconds(r.MTime).ToLocalTime().ToString()
				})
				.ToArray();
		}

		// the app's name from its iTunesMetadata (a plist stored as data) in Info.plist's Applications
		static string AppName(dict apps, string id)
		{
			try
			{
				string meta = Get(Get(apps, id) as dict, "iTunesMetadata") as string;
				return meta == null ? null : Get(ReadPlist(Convert.FromBase64String(meta)), "itemName") as string;
			}
			catch (Exception)
			{
				return null;
			}
		}

		static Dictionary<string, object> ReadInfo(string dirPath)
		{
			try
			{
				return ReadPlist(File.ReadAllBytes(Path.Combine(dirPath, "Info.plist")));
			}
			catch (Exception)
			{
				return null;
			}
		}

		static Dictionary<string, object> ReadPlist(byte[] b)
		{
			byte[] xml = null;
			BinaryPlist.bplist2xml(b, b.Length, ref xml, false);
			xdict x = xdict.open(new StreamReader(new MemoryStream(xml ?? b)));
			return x == null ? null : x.toDictionary();
		}

		static object Get(Dictionary<string, object> d, string key)
		{
			object v = null;
			if (d != null)
				d.TryGetValue(key, out v);
			return v;
		}

		static object Get(dict d, string key)
		{
			int i = d == null ? -1 : Array.IndexOf(d.key, key);
			return i < 0 ? null : d.Items[i];
		}
	}
}
