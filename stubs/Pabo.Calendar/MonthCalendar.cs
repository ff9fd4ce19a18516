// Stands in for the outside month-calendar control Pabo.Calendar.MonthCalendar used by CalendarBackupExplorer:
// draws the active month, fills the given dates with their colour, keeps the clicked day as the selection and
// raises DaySelected; clicking the left or right third of the header shows the previous or next month.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Pabo.Calendar
{
	public class DateItem
	{
		public DateTime Date { get; set; }
		public Color BackColor1 { get; set; }
	}

	public class DaySelectedEventArgs : EventArgs
	{
	}

	public delegate void DaySelectedEventHandler(object sender, DaySelectedEventArgs e);

	public class ActiveMonth
	{
		private readonly Control owner;
		private int month = DateTime.Today.Month, year = DateTime.Today.Year;

		internal ActiveMonth(Control owner)
		{
			this.owner = owner;
		}

		public int Month
		{
			get { return month; }
			set { month = value; owner.Invalidate(); }
		}

		public int Year
		{
			get { return year; }
			set { year = value; owner.Invalidate(); }
		}
	}

	public class TextPart
	{
		public Font Font { get; set; }
	}

	public class HeaderPart : TextPart
	{
		public Color TextColor { get; set; } = Color.White;
	}

	public class MonthPart
	{
		public Image BackgroundImage { get; set; }
		public Font DateFont { get; set; }
		public Font TextFont { get; set; }
	}

	public class MonthCalendar : Control
	{
		private readonly Dictionary<DateTime, DateItem> dateInfo = new Dictionary<DateTime, DateItem>();
		private CultureInfo culture = CultureInfo.CurrentCulture;

		public event DaySelectedEventHandler DaySelected;

		public ActiveMonth ActiveMonth { get; }
		public TextPart Footer { get; } = new TextPart();
		public HeaderPart Header { get; } = new HeaderPart();
		public MonthPart Month { get; } = new MonthPart();
		public TextPart Weekdays { get; } = new TextPart();
		/// <summary>
		/// Footer and Weeknumbers are never drawn in this stub, unlike the Pabo control, which can
		/// show a footer and a week-number column.
		/// </summary>
		public TextPart Weeknumbers { get; } = new TextPart();
		public ImageList ImageList { get; set; }
		/// <summary>
		/// MinDate and MaxDate are stored but never checked in this stub, so navigation and clicks
		/// reach any month, unlike the Pabo control, which keeps the calendar within them.
		/// </summary>
		public DateTime MaxDate { get; set; }
		public DateTime MinDate { get; set; }
		public List<DateTime> SelectedDates { get; } = new List<DateTime>();

		public CultureInfo Culture
		{
			get { return culture; }
			set { culture = value; Invalidate(); }
		}

		public MonthCalendar()
		{
			ActiveMonth = new ActiveMonth(this);
			BackColor = Color.White;
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
		}

		public void AddDateInfo(DateItem info)
		{
			dateInfo[info.Date.Date] = info;
			Invalidate();
		}

		public void ResetDateInfo()
		{
			dateInfo.Clear();
			Invalidate();
		}

		public void ClearSelection()
		{
			SelectedDates.Clear();
			Invalidate();
		}

		private int HeaderHeight
		{
			get { return (Header.Font ?? Font).Height + 8; }
		}

		private int NamesHeight
		{
			get { return (Weekdays.Font ?? Font).Height + 4; }
		}

		private DateTime FirstDay
		{
			get { return new DateTime(ActiveMonth.Year, ActiveMonth.Month, 1); }
		}

		// Grid cell of the month's first day: columns start at the culture's first day of the week.
		private int FirstCell
		{
			get { return ((int)FirstDay.DayOfWeek - (int)culture.DateTimeFormat.FirstDayOfWeek + 7) % 7; }
		}

		private RectangleF Cell(int index)
		{
			float width = Width / 7f, height = (Height - HeaderHeight - NamesHeight) / 6f;
			return new RectangleF(index % 7 * width, HeaderHeight + NamesHeight + index / 7 * height, width, height);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			StringFormat center = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
			DateTimeFormatInfo format = culture.DateTimeFormat;
			using (Brush headerText = new SolidBrush(Header.TextColor), text = new SolidBrush(ForeColor))
			{
				g.FillRectangle(Brushes.SteelBlue, 0, 0, Width, HeaderHeight);
				RectangleF bar = new RectangleF(6, 0, Width - 12, HeaderHeight);
				g.DrawString(FirstDay.ToString("Y", culture), Header.Font ?? Font, headerText, bar, center);
				g.DrawString("<", Header.Font ?? Font, headerText, bar, new StringFormat { LineAlignment = StringAlignment.Center });
				g.DrawString(">", Header.Font ?? Font, headerText, bar, new StringFormat { Alignment = StringAlignment.Far, LineAlignment = StringAlignment.Center });
				for (int i = 0; i < 7; i++)
				{
					RectangleF names = new RectangleF(i * Width / 7f, HeaderHeight, Width / 7f, NamesHeight);
					g.DrawString(format.AbbreviatedDayNames[((int)format.FirstDayOfWeek + i) % 7], Weekdays.Font ?? Font, text, names, center);
				}
				g.DrawLine(Pens.Gray, 0, HeaderHeight + NamesHeight - 1, Width, HeaderHeight + NamesHeight - 1);
				if (Month.BackgroundImage != null)
					g.DrawImage(Month.BackgroundImage, 0, HeaderHeight + NamesHeight, Width, Height - HeaderHeight - NamesHeight);
				int days = DateTime.DaysInMonth(ActiveMonth.Year, ActiveMonth.Month);
				for (int day = 0; day < days; day++)
				{
					DateTime date = FirstDay.AddDays(day);
					RectangleF cell = Cell(FirstCell + day);
					DateItem info;
					if (dateInfo.TryGetValue(date, out info))
						using (Brush fill = new SolidBrush(info.BackColor1))
							g.FillRectangle(fill, cell.X + 1, cell.Y + 1, cell.Width - 2, cell.Height - 2);
					if (SelectedDates.Contains(date))
						using (Pen frame = new Pen(SystemColors.Highlight, 2))
							g.DrawRectangle(frame, cell.X + 2, cell.Y + 2, cell.Width - 4, cell.Height - 4);
					g.DrawString((day + 1).ToString(), Month.DateFont ?? Font, text, cell, center);
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Y < HeaderHeight)
			{
				int step = e.X < Width / 3 ? -1 : e.X > Width * 2 / 3 ? 1 : 0;
				DateTime shown = FirstDay.AddMonths(step);
				ActiveMonth.Year = shown.Year;
				ActiveMonth.Month = shown.Month;
				return;
			}
			for (int day = 0; day < DateTime.DaysInMonth(ActiveMonth.Year, ActiveMonth.Month); day++)
			{
				if (Cell(FirstCell + day).Contains(e.Location))
				{
					SelectedDates.Clear();
					SelectedDates.Add(FirstDay.AddDays(day));
					Invalidate();
					DaySelected?.Invoke(this, new DaySelectedEventArgs());
				}
			}
		}
	}
}
