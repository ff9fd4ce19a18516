// Stands in for the device library (AFC file access to a connected iPhone; the device is a host).
// It serves the folder named by the environment variable PHONETOPC_DEVICE_DIR as one connected iPhone.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;

namespace IDeviceLibrary
{
	public class ConnectEventArgs : EventArgs
	{
		internal readonly string folder;

		internal ConnectEventArgs(string folder)
		{
			this.folder = folder;
		}
	}

	public delegate void ConnectEventHandler(object sender, ConnectEventArgs args);

	public class IDIDeviceManager
	{
		// Polls the folder once a second: its appearing connects the phone, its removal disconnects it.
		public IDIDeviceManager(ConnectEventHandler onConnect, ConnectEventHandler onDisconnect)
		{
			string dir = Environment.GetEnvironmentVariable("PHONETOPC_DEVICE_DIR");
			if (string.IsNullOrEmpty(dir))
				return;
			dir = Path.GetFullPath(dir);
			Thread poll = new Thread(() =>
			{
				bool connected = false;
				while (true)
				{
					Thread.Sleep(1000);
					if (Directory.Exists(dir) != connected)
					{
						connected = !connected;
						(connected ? onConnect : onDisconnect)(this, new ConnectEventArgs(dir));
					}
				}
			});
			poll.IsBackground = true;
			poll.Start();
		}
	}

	public class IDIDevice
	{
		private string root;

		public bool ConnectToPhone(ConnectEventArgs args, bool flag)
		{
			root = args.folder;
			return Directory.Exists(root);
		}

		public bool eventArgsContainDeviceHandle(ConnectEventArgs args)
		{
			return args.folder == root;
		}

		public string deviceName
		{
			get { return new DirectoryInfo(root).Name; }
		}

		public ulong getTotalDeviceCapacity
		{
			get { return (ulong)new DriveInfo(root).TotalSize; }
		}

		public ulong getFreeDeviceCapacity
		{
			get { return (ulong)new DriveInfo(root).AvailableFreeSpace; }
		}

		// Absolute or relative device path, with '/' or '\' separators (doubled or not), to a path in the folder.
		private string Local(string path)
		{
			string[] parts = path.Split(new char[] { '/', '\\' }, StringSplitOptions.RemoveEmptyEntries);
			return Path.Combine(root, string.Join(Path.DirectorySeparatorChar.ToString(), parts));
		}

		public bool Exists(string path, string service = "com.apple.afc")
		{
			string local = Local(path);
			return File.Exists(local) || Directory.Exists(local);
		}

		public bool IsDirectory(string path)
		{
			return Directory.Exists(Local(path));
		}

		public ulong FileSize(string path, string service = "com.apple.afc")
		{
			string local = Local(path);
			return File.Exists(local) ? (ulong)new FileInfo(local).Length : 0;
		}

		// The bytes from offset on, fewer at the end of the file; null if there is no such file.
		public byte[] copyBytesFromDevice(string path, ulong offset, ulong length)
		{
			string local = Local(path);
			if (!File.Exists(local))
				return null;
			using (FileStream stream = File.OpenRead(local))
			{
				stream.Seek((long)offset, SeekOrigin.Begin);
				return new BinaryReader(stream).ReadBytes((int)length);
			}
		}

		public bool CopyFromDeviceToComputer(string devicePath, string localPath, string service)
		{
			string local = Local(devicePath);
			if (!File.Exists(local))
				return false;
			File.Copy(local, localPath, true);
			return true;
		}

		public string[] GetContents(string path, string service)
		{
			return Names(path, false, Directory.EnumerateFileSystemEntries);
		}

		public string[] GetDirectories(string path, bool recursive)
		{
			return Names(path, recursive, Directory.EnumerateDirectories);
		}

		public string[] GetFiles(string path, bool recursive)
		{
			return Names(path, recursive, Directory.EnumerateFiles);
		}

		// Names relative to the listed folder ("sub/name" when recursive); null if it is no folder.
		private string[] Names(string path, bool recursive, Func<string, string, SearchOption, IEnumerable<string>> list)
		{
			string dir = Local(path);
			if (!Directory.Exists(dir))
				return null;
			SearchOption option = recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly;
			return list(dir, "*", option).Select(f => f.Substring(dir.Length).TrimStart(Path.DirectorySeparatorChar).Replace(Path.DirectorySeparatorChar, '/')).ToArray();
		}
	}
}
