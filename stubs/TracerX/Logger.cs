// Stand-in for the outside TracerX logging library: a small working replacement written from the
// parts' calls. Loggers are named and share one log file (Logger.DefaultBinaryFile), written as
// plain text lines once the file is opened; each logger writes what its trace level lets through.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Threading;
using System.Xml.Linq;

namespace Basler.TracerX
{
    public enum TraceLevel { Inherited, Off, Fatal, Error, Warn, Info, Debug, Verbose }

    public class Logger
    {
        static readonly Dictionary<string, Logger> loggers = new Dictionary<string, Logger>(StringComparer.OrdinalIgnoreCase);
        [ThreadStatic] static Stack<Logger> callStack;

        public static readonly Logger Root = new Logger("Root") { BinaryFileTraceLevel = TraceLevel.Info };
        public static readonly Logger StandardData = GetLogger("StandardData");
        public static readonly BinaryFile DefaultBinaryFile = new BinaryFile();

        Logger(string name) { Name = name; }

        public string Name { get; private set; }

        /// <summary>The level up to which this logger writes; Inherited takes the root's.</summary>
        public TraceLevel BinaryFileTraceLevel { get; set; }

        /// <summary>The logger of the innermost open call on this thread, else the root.</summary>
        public static Logger Current
        {
            get { return callStack != null && callStack.Count > 0 ? callStack.Peek() : Root; }
        }

        public static Logger GetLogger(string name)
        {
            lock (loggers)
            {
                Logger l;
                if (!loggers.TryGetValue(name, out l)) loggers[name] = l = new Logger(name);
                return l;
            }
        }

        public static Logger GetLogger(Type type) { return GetLogger(type.FullName); }

        public bool IsEnabled(TraceLevel level)
        {
            // Inherited goes straight to the root's level here. TracerX loggers inherit from their
            // nearest ancestor in the dot-separated name hierarchy, so in this stub a level set on
            // a logger named A does not reach A.B.
            TraceLevel max = BinaryFileTraceLevel == TraceLevel.Inherited ? Root.BinaryFileTraceLevel : BinaryFileTraceLevel;
            return level <= max && max != TraceLevel.Off;
        }

        void Write(TraceLevel level, string text)
        {
            if (IsEnabled(level)) DefaultBinaryFile.Write(level, Name, text);
        }

        void Write(TraceLevel level, object[] parts)
        {
            if (IsEnabled(level)) Write(level, string.Concat(parts));
        }

        void WriteFormat(TraceLevel level, string format, object[] args)
        {
            if (IsEnabled(level)) Write(level, string.Format(format, args));
        }

        public void Fatal(params object[] msg) { Write(TraceLevel.Fatal, msg); }
        public void Error(params object[] msg) { Write(TraceLevel.Error, msg); }
        public void Warn(params object[] msg) { Write(TraceLevel.Warn, msg); }
        public void Info(params object[] msg) { Write(TraceLevel.Info, msg); }
        public void Debug(params object[] msg) { Write(TraceLevel.Debug, msg); }
        public void Verbose(params object[] msg) { Write(TraceLevel.Verbose, msg); }

        public void FatalFormat(string format, params object[] args) { WriteFormat(TraceLevel.Fatal, format, args); }
        public void ErrorFormat(string format, params object[] args) { WriteFormat(TraceLevel.Error, format, args); }
        public void WarnFormat(string format, params object[] args) { WriteFormat(TraceLevel.Warn, format, args); }
        public void InfoFormat(string format, params object[] args) { WriteFormat(TraceLevel.Info, format, args); }
        public void DebugFormat(string format, params object[] args) { WriteFormat(TraceLevel.Debug, format, args); }
        public void VerboseFormat(string format, params object[] args) { WriteFormat(TraceLevel.Verbose, format, args); }

        /// <summary>Logs entry to the calling method (or the named one) and, on Dispose, its exit.</summary>
        public IDisposable VerboseCall(string methodName = null) { return Call(TraceLevel.Verbose, methodName); }
        public IDisposable InfoCall(string methodName = null) { return Call(TraceLevel.Info, methodName); }
        public IDisposable ErrorCall(string methodName = null) { return Call(TraceLevel.Error, methodName); }

        IDisposable Call(TraceLevel level, string methodName)
        {
            if (methodName == null)
            {
                var m = new StackFrame(2).GetMethod();
                methodName = m == null ? "?" : m.DeclaringType?.Name + "." + m.Name;
            }
            Write(level, methodName + " entered");
            if (callStack == null) callStack = new Stack<Logger>();
            callStack.Push(this);
            return new CallScope(this, level, methodName);
        }

        sealed class CallScope : IDisposable
        {
            readonly Logger logger; readonly TraceLevel level; readonly string method; bool done;
            public CallScope(Logger logger, TraceLevel level, string method) { this.logger = logger; this.level = level; this.method = method; }
            public void Dispose()
            {
                if (done) return;
                done = true;
                if (callStack != null && callStack.Count > 0) callStack.Pop();
                logger.Write(level, method + " exiting");
            }
        }

        /// <summary>Configuration from an XML file: &lt;logger name="..." BinaryFileTraceLevel="..."/&gt; elements.</summary>
        public static class Xml
        {
            public static bool Configure(string file)
            {
                if (!File.Exists(file)) return false;
                foreach (var e in XDocument.Load(file).Descendants("logger"))
                {
                    var name = (string)e.Attribute("name");
                    var level = (string)e.Attribute("BinaryFileTraceLevel");
                    if (level == null) continue;
                    var l = string.IsNullOrEmpty(name) || name == "Root" ? Root : GetLogger(name);
                    l.BinaryFileTraceLevel = (TraceLevel)Enum.Parse(typeof(TraceLevel), level, true);
                }
                return true;
            }
        }
    }

    /// <summary>The log file all loggers write to (plain text here), appended to by every start (a file at
    /// MaxSizeMb starts over), capped at MaxSizeMb; once circular logging starts, a full file wraps back to
    /// where circular logging began.</summary>
    public class BinaryFile
    {
        readonly object sync = new object();
        StreamWriter writer;
        long circularStart = -1;
        DateTime openedAt;

        public string Name { get; set; } = Process.GetCurrentProcess().ProcessName;
        public string Directory { get; set; } = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TracerX");
        public int MaxSizeMb { get; set; } = 10;
        public int CircularStartSizeKb { get; set; }
        public int CircularStartDelaySeconds { get; set; }
        public bool IsOpen { get { return writer != null; } }
        public string FullPath { get { return Path.Combine(Directory, Name + ".txt"); } }

        public bool Open()
        {
            lock (sync)
            {
                if (writer != null) return true;
                try
                {
                    System.IO.Directory.CreateDirectory(Directory);
                    var stream = new FileStream(FullPath, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite);
                    if (stream.Length >= MaxSizeMb * 1024L * 1024L) stream.SetLength(0);
                    stream.Seek(0, SeekOrigin.End);
                    writer = new StreamWriter(stream) { AutoFlush = true };
                    openedAt = DateTime.Now;
                    return true;
                }
                catch (IOException) { return false; }
                catch (UnauthorizedAccessException) { return false; }
            }
        }

        public void StartCircularLogging()
        {
            lock (sync) if (writer != null && circularStart < 0) circularStart = writer.BaseStream.Position;
        }

        public void Close()
        {
            lock (sync) { writer?.Dispose(); writer = null; circularStart = -1; }
        }

        internal void Write(TraceLevel level, string logger, string text)
        {
            lock (sync)
            {
                if (writer == null) return;
                var stream = writer.BaseStream;
                if (circularStart < 0) stream.Seek(0, SeekOrigin.End);
                if (circularStart < 0 && CircularStartSizeKb > 0 && stream.Position >= CircularStartSizeKb * 1024L
                    && (DateTime.Now - openedAt).TotalSeconds >= CircularStartDelaySeconds)
                    circularStart = stream.Position;
                if (circularStart >= 0 && stream.Position >= MaxSizeMb * 1024L * 1024L)
                {
                    stream.SetLength(circularStart);
                    stream.Position = circularStart;
                }
                // Records are text lines holding the time, thread id, level padded to seven
                // characters, logger name and message. TracerX itself writes binary records that
                // only its viewer reads.
                writer.WriteLine("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2,-7} {3}: {4}", DateTime.Now,
                    Thread.CurrentThread.ManagedThreadId, level, logger, text);
            }
        }
    }
}
