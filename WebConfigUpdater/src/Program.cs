/*
 * Rewrites two timeout attributes in a web.config file and restarts a local web server around that
 * edit, logging each step to a file beside the executable. Main copies six positional arguments
 * into static fields, runs the stop program, rewrites the XML, runs the start program, then checks
 * the configured TCP port. If nothing is listening there, it runs stop and start once more. The
 * helpers read those static fields, so Main must set them before calling any helper.
 */
using System;
using System.Xml;
using System.Timers;
using System.Diagnostics;
using System.Net.NetworkInformation;
using System.IO;
using System.Reflection;

namespace WebConfigUpdater
{
	class Program
	{
		/// <summary>
		/// Main replaces these defaults from the arguments before any helper reads them.
		/// </summary>
		private static TimeSpan _sessionTimeout = TimeSpan.FromMinutes(180);
		private static TimeSpan _executionTimeout = TimeSpan.FromSeconds(360);
		private static string _configFilePath = string.Empty;
		private static string _startCassiniServicePath = string.Empty;
		private static string _stopCassiniServicePath = string.Empty;
		private static int _port = 8088;
        /// <summary>
        /// Opened in append mode by Main, so each run adds to the existing log. WriteLog needs it
        /// opened first.
        /// </summary>
        private static StreamWriter _logging;

		static void Main(string[] args)
		{
            try
            {
                var loggingFilePath = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "WebConfigUpdater.log");
                _logging = new StreamWriter(loggingFilePath, true);

                WriteLog("WebConfigUpdater.exe started.");

                WriteLog("Processing command-line arguments.");
                // Each argument is matched by position, and only the text after the first '=' is
                // kept, so "port=8088" gives "8088". Any later '=' cuts the value short. A missing
                // argument, or one with no '=', throws IndexOutOfRangeException, which the catch
                // below logs.
                var configFilePath   = args[0].Split('=')[1];
                var sessionTimeout   = args[1].Split('=')[1];
                var executionTimeout = args[2].Split('=')[1];
                var startCassiniExe  = args[3].Split('=')[1];
                var stopCassiniExe   = args[4].Split('=')[1];
                var portArg          = args[5].Split('=')[1];

                // Session timeout is read as whole minutes and execution timeout as whole seconds.
                // Text that is not an integer throws FormatException.
                _sessionTimeout = TimeSpan.FromMinutes(int.Parse(sessionTimeout));
                _executionTimeout = TimeSpan.FromSeconds(int.Parse(executionTimeout));
                _configFilePath = configFilePath;
                _startCassiniServicePath = startCassiniExe;
                _stopCassiniServicePath = stopCassiniExe;
                _port = int.Parse(portArg);

                WriteLog("_configFilePath=" + _configFilePath);
                WriteLog("_sessionTimeout=" + _sessionTimeout);
                WriteLog("_executionTimeout=" + _executionTimeout);
                WriteLog("_startCassiniServicePath=" + _startCassiniServicePath);
                WriteLog("_stopCassiniServicePath=" + _stopCassiniServicePath);
                WriteLog("_port=" + _port.ToString());

                WriteLog("Stopping Cassini Service...");
                StopCassiniService();
                WriteLog("Cassini Service Stopped.");

                WriteLog("Updating web.config file...");
                UpdateTimeouts();
                WriteLog("Website configuration updated.");

                WriteLog("Starting Cassini Service...");
                StartCassiniService();
                WriteLog("Cassini Service Started.");

                WriteLog("Checking Cassini Service TCP port " + _port + " is listening...");
                // There is one retry only. The port is not checked again after the second start.
                if (!CassiniListening())
                {
                    WriteLog("Cassini Service port was not listening.");
                    WriteLog("Stopping Cassini Service...");
                    StopCassiniService();
                    WriteLog("Cassini Service Stopped.");

                    WriteLog("Starting Cassini Service...");
                    StartCassiniService();
                    WriteLog("Cassini Service Started.");
                }
                else
                {
                    WriteLog("Cassini Service port OK.");
                }

                WriteLog("WebConfigUpdater.exe exited.");
                _logging.Close();
            }
            catch(Exception ex) 
            { 
                // The exception is logged rather than rethrown, so the process ends normally after
                // a failure.
                WriteLog("Exception: " + ex.ToString()); 
            }
		}

        private static void WriteLog(string msg)
        {
            // Gives four fractional-second digits and the local UTC offset. Flushing after every
            // line keeps the log complete if a later step throws.
            string timestamp = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.ffffzzz");
            _logging.Write(timestamp);
            _logging.Write(" ");
            _logging.WriteLine(msg);
            _logging.Flush();
        }

        /// <summary>
        /// Scans every active TCP listener on the machine for one bound to _port on any address. It
        /// checks once, with no waiting beyond what the start program took.
        /// </summary>
        private static bool CassiniListening()
        {
            bool isListening = false;

            IPGlobalProperties ipGlobalProperties = IPGlobalProperties.GetIPGlobalProperties();
            System.Net.IPEndPoint[] tcpListeners = ipGlobalProperties.GetActiveTcpListeners();

            foreach (var listener in tcpListeners)
            {
                if (listener.Port == _port)
                {
                    isListening = true;
                    break;
                }
            }

            return isListening;
        }

		/// <summary>
		/// Waits at most 10 seconds, then continues whether or not the program has exited. The exit
		/// code is not checked.
		/// </summary>
		private static void StartCassiniService()
		{
			ProcessStartInfo procInfo = new ProcessStartInfo(_startCassiniServicePath);
			procInfo.CreateNoWindow = true;
			procInfo.WindowStyle = ProcessWindowStyle.Hidden;
			procInfo.UseShellExecute = true;

			Process process = new Process();
			process.StartInfo = procInfo;
			process.Start();
			process.WaitForExit(10000);
		}

		/// <summary>
		/// Like StartCassiniService but with the stop path. Main edits the file even if this
		/// program is still running after 10 seconds.
		/// </summary>
		private static void StopCassiniService()
		{
			ProcessStartInfo procInfo = new ProcessStartInfo(_stopCassiniServicePath);
			procInfo.CreateNoWindow = true;
			procInfo.WindowStyle = ProcessWindowStyle.Hidden;
			procInfo.UseShellExecute = true;

			Process process = new Process();
			process.StartInfo = procInfo;
			process.Start();
			process.WaitForExit(10000);
		}

		private static XmlDocument GetWebConfig()
		{
			XmlDocument xmlDoc = new XmlDocument();
			// A null resolver stops external DTDs and entities from being fetched during Load.
			xmlDoc.XmlResolver = null;
			xmlDoc.Load(_configFilePath);

			return xmlDoc;
		}

		private static void UpdateTimeouts()
		{
			XmlDocument xmlDoc = GetWebConfig();
			// Only existing attributes are overwritten. A missing element or attribute causes a
			// NullReferenceException. With whole-number input, 360 seconds is written as "360".
			XmlNode node = xmlDoc.SelectSingleNode("/configuration/system.web/httpRuntime");
			node.Attributes["executionTimeout"].Value = _executionTimeout.TotalSeconds.ToString();

			node = xmlDoc.SelectSingleNode("/configuration/system.web/sessionState");
			node.Attributes["timeout"].Value = _sessionTimeout.TotalMinutes.ToString();

			SaveWebConfig(xmlDoc);
		}

		private static void SaveWebConfig(XmlDocument xmlDoc)
		{
			// Overwrites the same file it was loaded from. A null encoding makes the writer use
			// UTF-8, and indented output may change the file's original whitespace.
			XmlTextWriter writer = new XmlTextWriter(_configFilePath, null);

			writer.Formatting = System.Xml.Formatting.Indented;
			xmlDoc.WriteTo(writer);
			writer.Flush();
			writer.Close();
		}
	}
}
