// Stand-in for the QuickTime player control and its libraries (a renderer this machine lacks):
// a plain control that opens the file its URL names, keeps a play/stop state and paints the
// file's name and that state. Nothing is decoded, so no movie ever ends and QTEvent is not raised.
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;

namespace QTOControlLib
{
	internal class NamespaceMarker
	{
	}
}

namespace QTOLibrary
{
	public enum QTEventClassesEnum
	{
		qtEventClassStateChange,
		qtEventClassApplicationRequest
	}

	public enum QTEventIDsEnum
	{
		qtEventMovieDidEnd
	}

	public class QTEventListeners
	{
		private readonly List<KeyValuePair<QTEventClassesEnum, QTEventIDsEnum>> listeners = new List<KeyValuePair<QTEventClassesEnum, QTEventIDsEnum>>();

		public void Add(QTEventClassesEnum EventClass, QTEventIDsEnum EventID, int Phase = 0, object TargetObject = null)
		{
			// Phase and TargetObject are ignored, and listeners are only recorded and never fire,
			// unlike QuickTime, where a registered listener makes the control raise QTEvent.
			listeners.Add(new KeyValuePair<QTEventClassesEnum, QTEventIDsEnum>(EventClass, EventID));
		}

		public void RemoveAll()
		{
			listeners.Clear();
		}
	}

	public class QTQuickTime
	{
		public QTEventListeners EventListeners { get; } = new QTEventListeners();
	}

	public class QTMovie
	{
		private readonly Control owner;
		internal bool Playing;

		internal QTMovie(Control owner)
		{
			this.owner = owner;
		}

		public void Play()
		{
			Playing = true;
			owner.Invalidate();
		}

		public void Stop()
		{
			Playing = false;
			owner.Invalidate();
		}
	}
}

namespace AxQTOControlLib
{
	using QTOLibrary;

	public class _IQTControlEvents_QTEventEvent
	{
		public int eventID;
	}

	public delegate void _IQTControlEvents_QTEventEventHandler(object sender, _IQTControlEvents_QTEventEvent e);

	public class AxQTControl : Control, ISupportInitialize
	{
		private string url;
		private bool autoPlay;

		public AxQTControl()
		{
			BackColor = System.Drawing.Color.Black;
			ForeColor = System.Drawing.Color.White;
			ResizeRedraw = true;
		}

#pragma warning disable 67
		public event _IQTControlEvents_QTEventEventHandler QTEvent;
#pragma warning restore 67

		/// <summary>
		/// OcxState is only stored here; an ActiveX host would restore the control's saved settings
		/// from it.
		/// </summary>
		public AxHost.State OcxState { get; set; }

		public QTQuickTime QuickTime { get; } = new QTQuickTime();

		public QTMovie Movie { get; private set; }

		public string URL
		{
			get { return url; }
			set
			{
				url = value;
				Movie = File.Exists(value) ? new QTMovie(this) : null;
				if (autoPlay && Movie != null)
					Movie.Play();
				Invalidate();
			}
		}

		public bool AutoPlay
		{
			get { return autoPlay; }
			set
			{
				autoPlay = value;
				if (autoPlay && Movie != null)
					Movie.Play();
			}
		}

		public void BeginInit()
		{
		}

		public void EndInit()
		{
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (Movie != null)
				TextRenderer.DrawText(e.Graphics, Path.GetFileName(url) + "\n" + (Movie.Playing ? "Playing" : "Stopped"), Font, ClientRectangle, ForeColor,
					TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
		}
	}
}
