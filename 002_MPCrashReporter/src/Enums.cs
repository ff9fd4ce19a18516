namespace MPCrashReporter
{
	// Log levels: 0 info/normal, 1 debug, 2 warning, 3 error, 4 critical/exception.
	public enum eventType { MSG_INFO = 0 }
	public enum erLevel { info = 0 }
	public enum LoggingLevel { Normal = 0 }
	public enum enReportType { Info = 0, Debug = 1, Warning = 2, Critical = 4 }
	public enum EventSeverity { Warning = 2, errorEvent = 3 }
	public enum LogLevel { NORMAL = 0, WARNING = 2, ERROR_LOG = 3, EXCEPTION_LOG = 4 }
	public enum LogLevels { errors = 3 }
	public enum LogType { LOGTYPE_Warning = 2, LOGTYPE_Error = 3, Critical = 4 }
	public enum CrashErrorParams { LVLerror = 3 }
}
