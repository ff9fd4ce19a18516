/*
 * Keeps an in-memory, append-only event log shared by every thread and mirrors it into a lazily
 * created list window. Writers add entries under the lock and then post Sync to the window's
 * thread. Sync copies only the entries past those already listed.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace MPCrashReporter
{
	public class LogViewer
	{
		// The level of an event, shown in its log line; Critical is for exceptions.
		public enum P2PSEVERITY { P2PSEVERITY_Info = 0, P2PSEVERITY_Debug = 1, P2PSEVERITY_Warning = 2, P2PSEVERITY_Error = 3, P2PSEVERITY_Critical = 4 }

		/// <summary>
		/// Also the lock object guarding every read and write of the log.
		/// </summary>
		private static readonly List<LogEventItem> items = new List<LogEventItem>();
		private static Window window;

		// NoInlining keeps the frame named LogEvent that LogEventItem looks for.
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static void LogEvent(string message)
		{
			lock (items)
			{
				items.Add(new LogEventItem(0, message));
			}
			Notify();
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static void LogEvent(int level, string message)
		{
			lock (items)
			{
				items.Add(new LogEventItem(level, message));
			}
			Notify();
		}

		private static void Notify()
		{
			Window w = window;
			// Without a handle BeginInvoke cannot post. OnHandleCreated runs Sync instead,
			// catching up on everything logged before.
			if (w != null && w.IsHandleCreated)
			{
				w.BeginInvoke(new MethodInvoker(w.Sync));
			}
		}

		public static Form SharedInstance
		{
			get
			{
				if (window == null)
				{
					window = new Window();
				}
				return window;
			}
		}

		private class Window : Form
		{
			private readonly ListBox list = new ListBox();

			public Window()
			{
				Text = "Event Log";
				Size = new Size(900, 450);
				list.Dock = DockStyle.Fill;
				list.HorizontalScrollbar = true;
				list.IntegralHeight = false;
				list.Font = new Font(FontFamily.GenericMonospace, 9f);
				Controls.Add(list);
			}

			// Lists the items not yet shown; runs on the window's thread.
			public void Sync()
			{
				list.BeginUpdate();
				lock (items)
				{
					// Items are only appended, so the listed count marks the first entry not yet
					// shown: with 5 listed and 8 logged, entries 5 to 7 are added.
					for (int i = list.Items.Count; i < items.Count; i++)
					{
						list.Items.Add(items[i].ToString());
					}
				}
				list.EndUpdate();
				list.TopIndex = list.Items.Count - 1;
			}

			protected override void OnHandleCreated(EventArgs e)
			{
				base.OnHandleCreated(e);
				Sync();
			}

			protected override void OnFormClosing(FormClosingEventArgs e)
			{
				// A user close only hides the window, keeping its handle so later events still
				// reach it.
				if (e.CloseReason == CloseReason.UserClosing)
				{
					e.Cancel = true;
					Hide();
				}
				base.OnFormClosing(e);
			}
		}
	}
}
