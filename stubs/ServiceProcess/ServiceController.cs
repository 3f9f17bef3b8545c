// Stand-in for System.ServiceProcess.ServiceController, the Windows service control manager, which
// Mono lacks. It controls the services named in Services.txt beside this assembly: Start runs the
// service's command, the service writes its process id to <name>.lock, Status is Running while
// that process runs, and Stop sends it SIGTERM (mono-service then runs the service's OnStop).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Microsoft.Win32;

namespace System.ServiceProcess
{
    /// <summary>
    /// Keeps only Stopped, Running and Paused of the library's seven states. Status here reports
    /// only Stopped or Running, never a pending state, because it checks nothing but whether the
    /// process named in the lock file is alive.
    /// </summary>
    public enum ServiceControllerStatus
    {
        Stopped = 1,
        Running = 4,
        Paused = 7,
    }

    public class ServiceController : Component
    {
        private const int StartSeconds = 20;
        private static readonly string Folder = Path.GetDirectoryName(typeof(ServiceController).Assembly.Location);

        public ServiceController() { }

        public ServiceController(string name)
        {
            ServiceName = name;
        }

        public string ServiceName { get; set; }

        private static Dictionary<string, string> Commands()
        {
            var commands = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (string line in File.ReadAllLines(Path.Combine(Folder, "Services.txt")))
            {
                int bar = line.IndexOf('|');
                if (line.StartsWith("#") || bar <= 0)
                    continue;
                commands[line.Substring(0, bar).Trim()] = line.Substring(bar + 1).Trim();
                // The account a service runs under, where the console reads it.
                Registry.LocalMachine.CreateSubKey(@"System\CurrentControlSet\Services\" + line.Substring(0, bar).Trim()).SetValue("ObjectName", Environment.UserName);
            }
            return commands;
        }

        private string Command()
        {
            string command;
            if (ServiceName == null || !Commands().TryGetValue(ServiceName, out command))
                throw new InvalidOperationException("Service " + ServiceName + " was not found on computer '.'.");
            return command;
        }

        private int ProcessId()
        {
            int pid;
            string lockFile = Path.Combine(Folder, ServiceName + ".lock");
            return File.Exists(lockFile) && int.TryParse(File.ReadAllText(lockFile).Trim(), out pid) ? pid : 0;
        }

        // A process runs while /proc holds it and it is not a zombie.
        private static bool Runs(int pid)
        {
            string stat = "/proc/" + pid + "/stat";
            if (pid <= 0 || !File.Exists(stat))
                return false;
            string text = File.ReadAllText(stat);
            return !text.Substring(text.LastIndexOf(')') + 1).TrimStart().StartsWith("Z");
        }

        /// <summary>
        /// Reads the lock file and /proc on every get, where the library caches the status until
        /// Refresh is called.
        /// </summary>
        public ServiceControllerStatus Status
        {
            get
            {
                Command();
                return Runs(ProcessId()) ? ServiceControllerStatus.Running : ServiceControllerStatus.Stopped;
            }
        }

        /// <summary>
        /// Lists only the services named in Services.txt, not every installed service as the
        /// library does.
        /// </summary>
        public static ServiceController[] GetServices()
        {
            var services = new List<ServiceController>();
            foreach (string name in Commands().Keys)
                services.Add(new ServiceController(name));
            return services.ToArray();
        }

        public void Start()
        {
            string command = Command();
            if (Status == ServiceControllerStatus.Running)
                throw new InvalidOperationException("An instance of the service " + ServiceName + " is already running.");
            // A lock left by a service that did not stop cleanly would keep mono-service from starting.
            File.Delete(Path.Combine(Folder, ServiceName + ".lock"));
            var info = new ProcessStartInfo("/bin/sh", "-c \"" + command.Replace("\"", "\\\"") + "\"");
            info.WorkingDirectory = Folder;
            info.UseShellExecute = false;
            Process shell = Process.Start(info);
            for (int waited = 0; waited < StartSeconds * 4; waited++)
            {
                if (Status == ServiceControllerStatus.Running)
                    return;
                if (shell.HasExited && shell.ExitCode != 0)
                    break;
                Thread.Sleep(250);
            }
            throw new InvalidOperationException("Cannot start service " + ServiceName + " on computer '.'.");
        }

        public void Stop()
        {
            Command();
            int pid = ProcessId();
            if (!Runs(pid))
                throw new InvalidOperationException("Cannot stop " + ServiceName + " service on computer '.'.");
            Process.Start("kill", pid.ToString()).WaitForExit();
        }

        public void WaitForStatus(ServiceControllerStatus desiredStatus)
        {
            WaitForStatus(desiredStatus, TimeSpan.MaxValue);
        }

        public void WaitForStatus(ServiceControllerStatus desiredStatus, TimeSpan timeout)
        {
            for (Stopwatch waited = Stopwatch.StartNew(); Status != desiredStatus; Thread.Sleep(250))
                if (waited.Elapsed >= timeout)
                    throw new System.ServiceProcess.TimeoutException("Time out has expired and the operation has not been completed.");
        }
    }

    public class TimeoutException : SystemException
    {
        public TimeoutException(string message) : base(message) { }
    }
}
