// Stand-in for the iTunes COM type library (iTunes is a host program that this machine lacks):
// a plain in-memory library that writes one line to standard output for each track, playlist or
// artwork it adds.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using System.IO;

namespace iTunesLib
{
	public interface IITObject
	{
		string Name { get; set; }
	}

	public interface IITArtwork
	{
	}

	public interface IITArtworkCollection
	{
		int Count { get; }
	}

	public interface IITTrack : IITObject
	{
		string Album { get; set; }
		string Artist { get; set; }
		int BPM { get; set; }
		string Comment { get; set; }
		string Composer { get; set; }
		string Genre { get; set; }
		int PlayedCount { get; set; }
		int Rating { get; set; }
		int TrackCount { get; set; }
		int TrackNumber { get; set; }
		int VolumeAdjustment { get; set; }
		int Year { get; set; }
		IITArtworkCollection Artwork { get; }
		IITArtwork AddArtworkFromFile(string filePath);
	}

	public interface IITTrackCollection
	{
		int Count { get; }
		// 1-based, as in iTunes.
		IITTrack this[int index] { get; }
		IITTrack ItemByName(string name);
		IITTrack ItemByPersistentID(int highID, int lowID);
	}

	public interface IITPlaylist : IITObject
	{
		IITTrackCollection Tracks { get; }
		IITTrack AddTrack(object iTrackToAdd);
	}

	public interface IITLibraryPlaylist : IITPlaylist
	{
		IITOperationStatus AddFile(string filePath);
	}

	public interface IITPlaylistCollection
	{
		IITPlaylist ItemByName(string name);
	}

	public interface IITSource
	{
		IITPlaylistCollection Playlists { get; }
	}

	public interface IITOperationStatus
	{
		bool InProgress { get; }
		IITTrackCollection Tracks { get; }
	}

	public interface IiTunes
	{
		bool ForceToForegroundOnDialog { get; set; }
		string LibraryXMLPath { get; }
		IITLibraryPlaylist LibraryPlaylist { get; }
		IITSource LibrarySource { get; }
		IITPlaylist CreatePlaylist(string playlistName);
	}

	public interface iTunesApp : IiTunes
	{
	}

	public class iTunesAppClass : iTunesApp, IITSource, IITPlaylistCollection
	{
		private LibraryPlaylist library = new LibraryPlaylist();
		private readonly List<Playlist> playlists = new List<Playlist>();

		// Like iTunes, it starts whatever its library XML holds: an unreadable one leaves the library empty.
		public iTunesAppClass()
		{
			try { library.Load(LibraryXMLPath); }
			catch (Exception) { library = new LibraryPlaylist(); }
		}

		public bool ForceToForegroundOnDialog { get; set; }

		public string LibraryXMLPath
		{
			get
			{
				return Environment.GetEnvironmentVariable("PHONETOPC_ITUNES_XML")
					?? Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "iTunes", "iTunes Music Library.xml");
			}
		}

		public IITLibraryPlaylist LibraryPlaylist
		{
			get { return library; }
		}

		public IITSource LibrarySource
		{
			get { return this; }
		}

		public IITPlaylistCollection Playlists
		{
			get { return this; }
		}

		public IITPlaylist ItemByName(string name)
		{
			return playlists.Find(p => p.Name == name);
		}

		public IITPlaylist CreatePlaylist(string playlistName)
		{
			Playlist p = new Playlist { Name = playlistName };
			playlists.Add(p);
			Console.Out.WriteLine("iTunes stand-in: created playlist " + playlistName);
			return p;
		}
	}

	internal class Track : IITTrack, IITArtworkCollection
	{
		internal string Location;
		internal long PersistentID;
		private int artworkCount;

		public string Name { get; set; }
		public string Album { get; set; }
		public string Artist { get; set; }
		public int BPM { get; set; }
		public string Comment { get; set; }
		public string Composer { get; set; }
		public string Genre { get; set; }
		public int PlayedCount { get; set; }
		public int Rating { get; set; }
		public int TrackCount { get; set; }
		public int TrackNumber { get; set; }
		public int VolumeAdjustment { get; set; }
		public int Year { get; set; }

		public IITArtworkCollection Artwork
		{
			get { return this; }
		}

		public int Count
		{
			get { return artworkCount; }
		}

		/// <summary>
		/// Only checks that the file exists and counts it; no image is attached, unlike iTunes,
		/// which stores the image as the track's artwork.
		/// </summary>
		public IITArtwork AddArtworkFromFile(string filePath)
		{
			if (!File.Exists(filePath))
				throw new FileNotFoundException(filePath);
			artworkCount++;
			Console.Out.WriteLine("iTunes stand-in: added artwork " + filePath + " to " + Name);
			return new Artwork();
		}
	}

	internal class Artwork : IITArtwork
	{
	}

	internal class TrackList : List<Track>, IITTrackCollection, IITOperationStatus
	{
		IITTrack IITTrackCollection.this[int index]
		{
			get { return this[index - 1]; }
		}

		public IITTrack ItemByName(string name)
		{
			return Find(t => t.Name == name);
		}

		public IITTrack ItemByPersistentID(int highID, int lowID)
		{
			return Find(t => t.PersistentID == ((long)highID << 32 | (uint)lowID));
		}

		// As a finished operation status holding the added tracks.
		public bool InProgress
		{
			get { return false; }
		}

		public IITTrackCollection Tracks
		{
			get { return this; }
		}
	}

	internal class Playlist : IITPlaylist
	{
		protected readonly TrackList tracks = new TrackList();

		public string Name { get; set; }

		public IITTrackCollection Tracks
		{
			get { return tracks; }
		}

		public IITTrack AddTrack(object iTrackToAdd)
		{
			// Only tracks made by this stub can be added, and any other object throws
			// InvalidCastException, unlike iTunes, which takes its own track objects.
			Track t = (Track)iTrackToAdd;
			tracks.Add(t);
			Console.Out.WriteLine("iTunes stand-in: added " + t.Location + " to playlist " + Name);
			return t;
		}
	}

	internal class LibraryPlaylist : Playlist, IITLibraryPlaylist
	{
		private long lastID;

		// The library starts with the tracks that its "iTunes Music Library.xml" lists, found by
		// their names and persistent IDs as in iTunes.
		internal void Load(string xmlPath)
		{
			if (!File.Exists(xmlPath))
				return;
			XmlReaderSettings settings = new XmlReaderSettings { DtdProcessing = DtdProcessing.Ignore };
			XElement top;
			using (XmlReader reader = XmlReader.Create(xmlPath, settings))
				top = XDocument.Load(reader).Root.Element("dict");
			XElement tracksKey = top.Elements("key").FirstOrDefault(k => k.Value == "Tracks");
			if (tracksKey == null)
				return;
			foreach (XElement d in tracksKey.ElementsAfterSelf().First().Elements("dict"))
			{
				Dictionary<string, string> v = d.Elements("key").ToDictionary(k => k.Value, k => k.ElementsAfterSelf().First().Value);
				string id;
				if (v.TryGetValue("Persistent ID", out id))
					tracks.Add(new Track { Name = v.ContainsKey("Name") ? v["Name"] : "", PersistentID = Convert.ToInt64(id, 16) });
			}
		}

		public IITOperationStatus AddFile(string filePath)
		{
			if (!File.Exists(filePath))
				return null;
			string full = Path.GetFullPath(filePath);
			Track t = tracks.Find(x => x.Location == full);
			if (t == null)
			{
				t = new Track { Location = full, Name = Path.GetFileNameWithoutExtension(full), PersistentID = ++lastID };
				tracks.Add(t);
				Console.Out.WriteLine("iTunes stand-in: added track " + full);
			}
			// The status is finished at once and holds the one track, unlike iTunes, whose status
			// may still be in progress while the file is imported.
			return new TrackList { t };
		}
	}
}
