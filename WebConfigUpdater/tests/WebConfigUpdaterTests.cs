/*
 * Tests that run the built updater under mono against a throwaway site folder, then check the
 * rewritten web.config and the text the run appended to its log. Each test builds a temporary site
 * with Site, picks a port with FreePort and launches the program through Run. The first test uses
 * the stub Cassini scripts, and the others pass /bin/true, which starts nothing.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using Xunit;

public class WebConfigUpdaterTests
{
    /// <summary>
    /// The starting values 110 and 20 must become 600 and 45, the values Args passes.
    /// </summary>
    const string Config = "<?xml version=\"1.0\"?>\n<configuration>\n  <system.web>\n" +
        "    <httpRuntime executionTimeout=\"110\" />\n    <sessionState mode=\"InProc\" timeout=\"20\" />\n" +
        "  </system.web>\n</configuration>";

    static readonly string Bin = AppDomain.CurrentDomain.BaseDirectory;
    /// <summary>
    /// Climbs five levels from the test output folder to the stub start and stop scripts.
    /// </summary>
    static readonly string Stubs = Path.GetFullPath(Path.Combine(Bin, "../../../../../stubs/cassini"));

    static int FreePort()
    {
        // Port 0 makes the OS choose an unused port, which is released again, so it is free at
        // that moment but not reserved.
        var l = new TcpListener(IPAddress.Loopback, 0);
        l.Start();
        int port = ((IPEndPoint)l.LocalEndpoint).Port;
        l.Stop();
        return port;
    }

    static string Site(string config)
    {
        string dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        Directory.CreateDirectory(dir);
        File.WriteAllText(Path.Combine(dir, "web.config"), config);
        return dir;
    }

    // Runs the program as the README does and returns what it added to its log.
    static string Run(string site, int port, string start, string stop, params string[] args)
    {
        string log = Path.Combine(Bin, "WebConfigUpdater.log");
        // Records the log's length so that only lines written by this run are returned.
        long before = File.Exists(log) ? new FileInfo(log).Length : 0;
        var psi = new ProcessStartInfo("mono", "\"" + Path.Combine(Bin, "WebConfigUpdater.exe") + "\" " + string.Join(" ", args))
        { UseShellExecute = false };
        psi.EnvironmentVariables["CASSINI_SITE"] = site;
        psi.EnvironmentVariables["CASSINI_PORT"] = port.ToString();
        // The wait is capped at 60 seconds; the log is read even if the process is still running.
        using (var p = Process.Start(psi)) p.WaitForExit(60000);
        // FileShare.ReadWrite allows opening the log even if another handle still has it open for
        // writing.
        using (var s = new FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
        {
            s.Seek(before, SeekOrigin.Begin);
            return new StreamReader(s).ReadToEnd();
        }
    }

    /// <summary>
    /// Yields six arguments with port last, so taking five of them drops only the port.
    /// </summary>
    static string[] Args(string site, string start, string stop, int port) => new[] {
        "configFile=" + Path.Combine(site, "web.config"), "sessionTimeout=45", "executionTimeout=600",
        "startCassini=" + start, "stopCassini=" + stop, "port=" + port };

    [Fact]
    public void UpdatesBothTimeoutsAndRestartsTheServer()
    {
        string site = Site(Config);
        int port = FreePort();
        string start = Path.Combine(Stubs, "start.sh"), stop = Path.Combine(Stubs, "stop.sh");
        try
        {
            string log = Run(site, port, start, stop, Args(site, start, stop, port));

            string written = File.ReadAllText(Path.Combine(site, "web.config"));
            Assert.Contains("<httpRuntime executionTimeout=\"600\" />", written);
            Assert.Contains("<sessionState mode=\"InProc\" timeout=\"45\" />", written);
            Assert.Contains("Cassini Service Stopped.", log);
            Assert.Contains("Website configuration updated.", log);
            Assert.Contains("Cassini Service port OK.", log);
            Assert.Contains("WebConfigUpdater.exe exited.", log);
            // Connect throws unless something now listens on the port, proving the server was
            // started.
            using (var c = new TcpClient()) c.Connect(IPAddress.Loopback, port);
        }
        finally
        {
            // Runs the stop script with the same port so the stub server does not outlive the
            // test.
            Process.Start(new ProcessStartInfo(stop) { UseShellExecute = false, EnvironmentVariables = { ["CASSINI_PORT"] = port.ToString() } }).WaitForExit();
        }
    }

    [Fact]
    public void RestartsOnceWhenThePortIsNotListening()
    {
        string site = Site(Config);
        // The two FreePort calls may return different ports, and /bin/true starts no server, so
        // nothing listens there.
        string log = Run(site, FreePort(), "/bin/true", "/bin/true", Args(site, "/bin/true", "/bin/true", FreePort()));

        Assert.Contains("Cassini Service port was not listening.", log);
        // The stop and start messages are searched only after this point, so they must follow the
        // message.
        int restart = log.IndexOf("port was not listening.");
        Assert.Contains("Stopping Cassini Service...", log.Substring(restart));
        Assert.Contains("Starting Cassini Service...", log.Substring(restart));
        Assert.Contains("WebConfigUpdater.exe exited.", log);
    }

    [Theory]
    [InlineData(Config, 5)]
    [InlineData("<configuration><system.web><sessionState timeout=\"20\" /></system.web></configuration>", 6)]
    public void FailureIsLoggedAndLeavesTheFileAsItWas(string config, int argCount)
    {
        string site = Site(config);
        string[] args = Args(site, "/bin/true", "/bin/true", FreePort());
        // In the first case the port argument is missing; in the second the config has no
        // httpRuntime element.
        string log = Run(site, 0, "/bin/true", "/bin/true", args.Take(argCount).ToArray());

        Assert.Contains("Exception: ", log);
        Assert.DoesNotContain("WebConfigUpdater.exe exited.", log);
        // The file must match its original text exactly, so a failed run must not write partial
        // changes.
        Assert.Equal(config, File.ReadAllText(Path.Combine(site, "web.config")));
    }
}
