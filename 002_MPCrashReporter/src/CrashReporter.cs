/*
 * Builds a fixed-size error window that shows the exception text in a read-only box, with buttons
 * to dismiss it or open the upgrade address. The static members keep the last built dialog for
 * callers to show.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace MPCrashReporter
{
	public class CrashReporter : Form
	{
		private static CrashReporter instance;

		// Builds the dialog on the calling thread, which then shows it.
		public static void SpawnCrashDialog(object ex, string upgradeUrl)
		{
			// Each call replaces the previously built dialog.
			instance = new CrashReporter(ex.ToString(), upgradeUrl);
		}

		public static CrashReporter SharedInstance
		{
			get { return instance; }
		}

		private CrashReporter(string text, string upgradeUrl)
		{
			Text = "Unexpected Error";
			Size = new Size(700, 450);
			StartPosition = FormStartPosition.CenterScreen;

			TextBox details = new TextBox();
			details.Multiline = true;
			details.ReadOnly = true;
			details.ScrollBars = ScrollBars.Both;
			details.WordWrap = false;
			details.Dock = DockStyle.Fill;
			details.Text = text;

			Label intro = new Label();
			intro.Text = "An unexpected error occurred and the program must close. A newer version may fix it.";
			intro.Dock = DockStyle.Top;
			intro.Height = 40;
			intro.Padding = new Padding(8);

			Button close = new Button();
			close.Text = "Close";
			close.AutoSize = true;
			close.DialogResult = DialogResult.Cancel;
			CancelButton = close;

			Button upgrade = new Button();
			upgrade.Text = "Get the Latest Version";
			upgrade.AutoSize = true;
			upgrade.Click += delegate
			{
				// Where the URL has no handler (Mono), the desktop's opener takes it.
				try { Process.Start(upgradeUrl); }
				catch (Exception) { Process.Start("xdg-open", upgradeUrl); }
			};

			FlowLayoutPanel buttons = new FlowLayoutPanel();
			// Right-to-left flow puts close, which is added first, at the right edge.
			buttons.FlowDirection = FlowDirection.RightToLeft;
			buttons.Dock = DockStyle.Bottom;
			buttons.AutoSize = true;
			buttons.Padding = new Padding(4);
			buttons.Controls.Add(close);
			buttons.Controls.Add(upgrade);

			// WinForms docks from the end of Controls, so buttons and intro claim their edges
			// before the Fill box takes the rest.
			Controls.Add(details);
			Controls.Add(intro);
			Controls.Add(buttons);
		}
	}
}
