/*
 * Records one log entry: its level, its message, the time elapsed since the class was first used,
 * a sequence number, and the name and stack depth of the method that called LogEvent. ToString
 * formats these as one line with arrows showing call depth, and GetQueueKey groups entries by
 * caller and level.
 */
using System;
using System.Diagnostics;

namespace MPCrashReporter
{
	public class LogEventItem
	{
		public static ulong	currentEntryNumber = 0;

		private int			this_level;
		private DateTime	this_timestamp;
		/// <summary>
		/// Set once, when the class is first used, so every timestamp is relative to it.
		/// </summary>
		private static		DateTime startTime = DateTime.Now;
		private string		this_message;
		private int			frameCount;
		private string		functionName;
		private ulong		entryNumber;

		public LogEventItem(int itemLevel, string itemMessage)
		{
			if (itemMessage == null)
			{
				throw new Exception("Log event has not value.");
			}
			this_level = itemLevel;

			StackTrace stackTrace = new StackTrace(true);

			// find the calling function
			for (int i = 0; i < stackTrace.FrameCount; i++)
			{
				// The frame after the first LogEvent frame is its caller; if no frame matches,
				// functionName stays null and frameCount stays 0.
				if (stackTrace.GetFrame(i).GetMethod().Name == "LogEvent")
				{
					functionName = stackTrace.GetFrame(i+1).GetMethod().Name;
					frameCount = stackTrace.FrameCount - i;
					break;
				}
			}

			// Elapsed ticks are stored as a DateTime, so "HH:mm:ss.fff" shows the elapsed time of
			// day.
			this_timestamp = new DateTime(DateTime.Now.Ticks - startTime.Ticks);
			this_message = itemMessage;
			entryNumber = currentEntryNumber++;
		}

		public int Level
		{
			get { return this_level; }
		}
		public string GetQueueKey
		{
			get { return functionName + "-" + this_level.ToString(); }
		}
		public string Message
		{
			get { return this_message; }
		}
		public DateTime TimeStamp
		{
			get { return this_timestamp; }
		}
		public ulong LogEntryNumber
		{
			get { return entryNumber; }
		}

		public override string ToString()
		{
			string levelString = "";
			levelString = levelString + this_timestamp.ToString("HH:mm:ss.fff") + " ";
			// For frameCount 65, this writes ">[60]" and then six arrows, because the loop runs
			// numberLeft + 1 times.
			int ready30 = frameCount / 30;
			int numberToPrint = ready30 * 30;
			int numberLeft = frameCount % 30;

			if (ready30 > 0)
			{
				levelString = levelString + String.Format(">[{0}]", numberToPrint.ToString());
			}

			for (int i = 0; i <= numberLeft; i++)
			{
				levelString = levelString + ">";
			}

			levelString = levelString + " " + this_level.ToString("00");

			if (functionName != null)
			{
				levelString = levelString + " " + functionName;
			}
			
			return levelString + " - " + this_message;
		}

		public static int CompareDates(LogEventItem lei1, LogEventItem lei2)
		{
			return DateTime.Compare(lei1.TimeStamp, lei2.TimeStamp);
		}
		/// <summary>
		/// Orders entries by creation order, using comparisons rather than subtracting the ulong
		/// values.
		/// </summary>
		public static int CompareEntryNumber(LogEventItem lei1, LogEventItem lei2)
		{
			if (lei1.LogEntryNumber > lei2.LogEntryNumber)
			{
				return 1;
			}
			else if (lei1.LogEntryNumber < lei2.LogEntryNumber)
			{
				return -1;
			}
			else
			{
				return 0;
			}
		}
	}
}
