// STAND-IN for the home-automation server that garvaTro plugs into, which cannot be had. It listens
// on this machine (port 10400), holds devices loaded from devices.txt and global variables in
// memory, prints log and speech lines to its console, answers the HomeSeerAPI calls the plug-in and
// its scripts make, and calls the plug-in's InitIO after it connects. While the plug-in has set
// DebugMode above 0, each log line is also appended to Debug_Composite.Log in the working folder.
// Typed commands (see Help) list devices and logs, call the plug-in's PluginFunction, change device
// values and shut the plug-in down.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using HomeSeerAPI;
using HomeSeerAPI.CAPI;
using HSCF.Communication.Scs.Communication;
using Scheduler.Classes;

namespace HsServer
{
    public class Device
    {
        public int Ref;
        public string Location2, Location, Name;
        public double Value;
        public string Text = "";
        public DateTime LastChange = DateTime.Now;
        /// <summary>Control labels with their value; a label holding "(value)" takes Min to Max.</summary>
        public List<Tuple<string, double, double>> Controls = new List<Tuple<string, double, double>>();

        public string FullName => string.Join(" ", new[] { Location2, Location, Name }.Where(p => p.Length > 0));
    }

    public class Plugin
    {
        public string Name, Instance;
        public Channel Channel;
    }

    public class HsHost
    {
        public const int DefaultPort = 10400;
        public readonly List<Device> Devices = new List<Device>();
        public readonly Dictionary<string, object> Vars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        public readonly List<string> Log = new List<string>();
        public readonly List<Plugin> Plugins = new List<Plugin>();
        public readonly List<Channel> Channels = new List<Channel>();
        public double Latitude, Longitude;
        public int InitIODelayMs = 1000;
        public int DebugMode;
        private TcpListener listener;

        /// <summary>Reads "ref|location2|location|name|value|label=value;label (value)=min-max" lines
        /// and one "LOCATION|latitude|longitude" line; '#' starts a comment.</summary>
        public void LoadDevices(string file)
        {
            foreach (var line in File.ReadAllLines(file).Select(l => l.Trim()).Where(l => l.Length > 0 && !l.StartsWith("#")))
            {
                var f = line.Split('|');
                if (f[0] == "LOCATION")
                {
                    Latitude = double.Parse(f[1], System.Globalization.CultureInfo.InvariantCulture);
                    Longitude = double.Parse(f[2], System.Globalization.CultureInfo.InvariantCulture);
                    continue;
                }
                var d = new Device { Ref = int.Parse(f[0]), Location2 = f[1], Location = f[2], Name = f[3], Value = double.Parse(f[4]) };
                foreach (var c in f[5].Split(';'))
                {
                    int eq = c.LastIndexOf('=');
                    var range = c.Substring(eq + 1).Split(new[] { '-' }, 2);
                    d.Controls.Add(Tuple.Create(c.Substring(0, eq), double.Parse(range[0]), double.Parse(range[range.Length - 1])));
                }
                Devices.Add(d);
            }
        }

        public void Start(int port)
        {
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(AcceptLoop) { IsBackground = true, Name = "HsServer accept" }.Start();
            Write("Server", "Listening on port " + port);
        }

        private void AcceptLoop()
        {
            try
            {
                while (true)
                {
                    var tcp = listener.AcceptTcpClient();
                    var channel = new Channel(tcp, new Session(this));
                    ((Session)channel.Target).Channel = channel;
                    lock (Channels) Channels.Add(channel);
                    channel.Closed += (s, e) =>
                    {
                        lock (Channels) Channels.Remove(channel);
                        lock (Plugins) Plugins.RemoveAll(p => p.Channel == channel);
                    };
                }
            }
            catch (Exception) { }
        }

        public void Stop()
        {
            listener?.Stop();
            DisconnectAll();
        }

        public void DisconnectAll()
        {
            foreach (var c in Channels.ToArray()) c.Close();
        }

        public void Write(string type, string message)
        {
            var line = DateTime.Now.ToString("HH:mm:ss") + " " + type + ": " + message;
            lock (Log)
            {
                Log.Add(line);
                if (DebugMode > 0) File.AppendAllText("Debug_Composite.Log", line + Environment.NewLine);
            }
            Console.WriteLine(line);
        }

        public Device Find(int dvRef) => Devices.FirstOrDefault(d => d.Ref == dvRef);

        public Device Find(string name) => Devices.FirstOrDefault(d =>
            string.Equals(d.FullName, name?.Trim(), StringComparison.OrdinalIgnoreCase) || string.Equals(d.Name, name?.Trim(), StringComparison.OrdinalIgnoreCase));

        public void SetValue(Device d, double value, string why)
        {
            d.Value = value;
            d.LastChange = DateTime.Now;
            Write("Device Control", d.FullName + " set to " + value + " (" + why + ")");
        }

        public Plugin FindPlugin(string name)
        {
            lock (Plugins) return Plugins.FirstOrDefault(p => name == null || string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>Today's sunrise or sunset at Latitude/Longitude (sunrise equation, zenith 90.833°).</summary>
        public DateTime SunTime(DateTime date, bool rise)
        {
            Func<double, double> rad = x => x * Math.PI / 180, deg = x => x * 180 / Math.PI;
            Func<double, double, double> norm = (x, m) => ((x % m) + m) % m;
            double lngHour = Longitude / 15;
            double t = date.DayOfYear + ((rise ? 6 : 18) - lngHour) / 24;
            double m = 0.9856 * t - 3.289;
            double l = norm(m + 1.916 * Math.Sin(rad(m)) + 0.020 * Math.Sin(rad(2 * m)) + 282.634, 360);
            double ra = norm(deg(Math.Atan(0.91764 * Math.Tan(rad(l)))), 360);
            ra = (ra + Math.Floor(l / 90) * 90 - Math.Floor(ra / 90) * 90) / 15;
            double sinDec = 0.39782 * Math.Sin(rad(l));
            double cosDec = Math.Cos(Math.Asin(sinDec));
            double cosH = (Math.Cos(rad(90.833)) - sinDec * Math.Sin(rad(Latitude))) / (cosDec * Math.Cos(rad(Latitude)));
            double h = deg(Math.Acos(Math.Max(-1, Math.Min(1, cosH))));
            h = (rise ? 360 - h : h) / 15;
            double ut = norm(h + ra - 0.06571 * t - 6.622 - lngHour, 24);
            return DateTime.SpecifyKind(date.Date, DateTimeKind.Utc).AddHours(ut).ToLocalTime();
        }

        public static string Help =
            "devices | logs | vars | set <ref> <value> | func <proc> [argument] (e.g. func AutoRunScript Class|Method|parms) | shutdown | disconnect | quit";

        /// <summary>Runs one typed console command and returns what it prints.</summary>
        public string Command(string line)
        {
            var parts = (line ?? "").Trim().Split(new[] { ' ' }, 3);
            switch (parts[0].ToLowerInvariant())
            {
                case "devices":
                    return string.Join(Environment.NewLine, Devices.Select(d => d.Ref.ToString().PadLeft(4) + "  " + d.FullName + " = " + d.Value));
                case "logs":
                    lock (Log) return string.Join(Environment.NewLine, Log);
                case "vars":
                    return string.Join(Environment.NewLine, Vars.Select(v => v.Key + " = " + v.Value));
                case "set":
                    var d = parts.Length == 3 ? Find(int.Parse(parts[1])) : null;
                    if (d == null) return "usage: set <ref> <value>, with a ref from devices";
                    SetValue(d, double.Parse(parts[2]), "console");
                    return d.FullName + " = " + d.Value;
                case "func":
                    var plugin = FindPlugin(null);
                    if (plugin == null || parts.Length < 2) return "no plug-in is connected, or no procedure was named";
                    var args = parts.Length == 3 ? new object[] { parts[2] } : new object[0];
                    return "PluginFunction returned: " + (plugin.Channel.Call("PluginFunction", new object[] { parts[1], args }) ?? "Nothing");
                case "shutdown":
                    foreach (var p in Plugins.ToArray()) p.Channel.Call("ShutdownIO", new object[0]);
                    return "ShutdownIO sent";
                case "disconnect":
                    DisconnectAll();
                    return "plug-ins disconnected";
                default:
                    return Help;
            }
        }
    }

    /// <summary>Answers one connection's calls, for IHSApplication and IAppCallbackAPI alike.</summary>
    public class Session : IHSApplication, IAppCallbackAPI
    {
        private readonly HsHost host;
        public Channel Channel;
        public string Service;

        public Session(HsHost host) { this.host = host; }

        public void Hello(string service) => Service = service;

        public double APIVersion => 3.0;
        public int DebugMode { get => host.DebugMode; set => host.DebugMode = value; }

        public bool Connect(string pluginName, string instance)
        {
            lock (host.Plugins) host.Plugins.Add(new Plugin { Name = pluginName, Instance = instance, Channel = Channel });
            host.Write("Plug-In", pluginName + " connected");
            new Thread(() =>
            {
                Thread.Sleep(host.InitIODelayMs);
                try { host.Write("Plug-In", "InitIO returned \"" + Channel.Call("InitIO", new object[] { "" }) + "\""); }
                catch (Exception ex) { host.Write("Plug-In", "InitIO failed: " + ex.Message); }
            }) { IsBackground = true }.Start();
            return true;
        }

        public void RegisterConfigLink(WebPageDesc page) => host.Write("Plug-In", "Config link " + page.linktext + " registered for " + page.plugInName);
        public void WriteLog(string logType, string message) => host.Write(logType, message);
        /// <summary>
        /// The color argument is ignored in this stub, whereas the server shows the log entry in
        /// that color.
        /// </summary>
        public void WriteLogEx(string logType, string message, string color) => host.Write(logType, message);
        /// <summary>
        /// Speak and SpeakEx only write the text to the log in this stub and ignore wait and
        /// speakHost; the server sends the text to its speech clients.
        /// </summary>
        public void Speak(string text, bool wait, string speakHost) => host.Write("Speak", text);
        public void SpeakEx(int device, string text, bool wait, string speakHost) => host.Write("Speak", text);
        public void WaitSecs(double secs) => Thread.Sleep(TimeSpan.FromSeconds(secs));
        public string Sunrise() => host.SunTime(DateTime.Today, true).ToString("HH:mm:ss");
        public string Sunset() => host.SunTime(DateTime.Today, false).ToString("HH:mm:ss");

        public int GetDeviceRefByName(string name) => host.Find(name)?.Ref ?? -1;
        public int GetDeviceRef(string name) => GetDeviceRefByName(name);
        public double DeviceValueEx(int dvRef) => host.Find(dvRef)?.Value ?? 0;
        public int DeviceValueByName(string name) => (int)(host.Find(name)?.Value ?? 0);
        public bool IsOnByName(string name) => DeviceValueByName(name) > 0;
        public int DeviceTimeByName(string name) => (int)(DateTime.Now - (host.Find(name)?.LastChange ?? DateTime.Now)).TotalMinutes;
        public string DeviceString(int dvRef) => host.Find(dvRef)?.Text ?? "";
        public string DeviceStringByName(string name) => host.Find(name)?.Text ?? "";

        private static CAPIControl ToControl(Device d, Tuple<string, double, double> c) =>
            new CAPIControl { Ref = d.Ref, Label = c.Item1, ControlValue = c.Item2 };

        public CAPIControl[] CAPIGetControl(int dvRef)
        {
            var d = host.Find(dvRef);
            return d == null ? new CAPIControl[0] : d.Controls.Select(c => ToControl(d, c)).ToArray();
        }

        public CAPIControl CAPIGetSingleControl(int dvRef, bool singleRangeEntry, string label, bool exactCase, bool contains)
        {
            var d = host.Find(dvRef);
            var how = exactCase ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            var c = d?.Controls.FirstOrDefault(x => contains ? x.Item1.IndexOf(label, how) >= 0 : string.Equals(x.Item1, label, how));
            return c == null ? null : ToControl(d, c);
        }

        public CAPIControlResponse CAPIControlHandler(CAPIControl control)
        {
            var d = control == null ? null : host.Find(control.Ref);
            var c = d?.Controls.FirstOrDefault(x => x.Item1 == control.Label);
            if (c == null) return CAPIControlResponse.All_Failed;
            bool range = c.Item1.Contains("(value)");
            host.SetValue(d, range ? Math.Max(c.Item2, Math.Min(c.Item3, control.ControlValue)) : c.Item2, c.Item1);
            return CAPIControlResponse.All_Success;
        }

        public CAPIStatus CAPIGetStatus(int dvRef)
        {
            var d = host.Find(dvRef);
            if (d == null) return new CAPIStatus { Status = "Unknown" };
            var c = d.Controls.FirstOrDefault(x => !x.Item1.Contains("(value)") && x.Item2 == d.Value);
            return new CAPIStatus { Status = c != null ? c.Item1 : d.Value.ToString() };
        }

        public string SaveVar(string name, object value)
        {
            lock (host.Vars)
            {
                if (!host.Vars.ContainsKey(name)) return "Variable " + name + " does not exist";
                host.Vars[name] = value;
            }
            return "";
        }

        public string CreateVar(string name)
        {
            lock (host.Vars) if (!host.Vars.ContainsKey(name)) host.Vars[name] = null;
            return "";
        }

        public object GetVar(string name)
        {
            lock (host.Vars) return host.Vars.TryGetValue(name, out var v) ? v : null;
        }

        /// <summary>
        /// Writes a log line and carries out no event actions in this stub, unlike the server,
        /// which runs the named event.
        /// </summary>
        public int TriggerEvent(string name)
        {
            host.Write("Event", "Event triggered: " + name);
            return 1;
        }

        /// <summary>
        /// Only writes a log line and returns null in this stub, so no script runs; the server runs
        /// the named script function and can hand back its result.
        /// </summary>
        public object RunScriptFunc(string script, string func, object param, bool wait, bool singleInstance)
        {
            host.Write("Script", "Run " + script + " " + func + "(" + param + ")");
            return null;
        }

        public object PluginFunction(string plugin, string instance, string proc, object[] parms)
        {
            var p = host.FindPlugin(plugin);
            if (p == null)
            {
                host.Write("Plug-In", "PluginFunction " + proc + ": plug-in " + plugin + " is not running");
                return null;
            }
            return p.Channel.Call("PluginFunction", new object[] { proc, parms });
        }

        public clsDeviceEnumeration GetDeviceEnumerator() =>
            new clsDeviceEnumeration(host.Devices.Select(d => new DeviceClass(d.Ref, d.Name, d.Location, d.Location2)).ToList());

        /// <summary>
        /// Returns defaultValue whatever section, key and fileName say, and reads no file in this
        /// stub; the server's GetINISetting looks the key up in the named INI file and falls back
        /// to defaultValue only when the key is missing.
        /// </summary>
        public string GetINISetting(string section, string key, string defaultValue, string fileName) => defaultValue;
    }

    public static class Program
    {
        public static void Main(string[] args)
        {
            var host = new HsHost();
            host.LoadDevices(args.Length > 0 ? args[0] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.txt"));
            host.Start(HsHost.DefaultPort);
            Console.WriteLine(HsHost.Help);
            string line;
            while ((line = Console.ReadLine()) != null && line.Trim() != "quit")
            {
                try { Console.WriteLine(host.Command(line)); }
                catch (Exception ex) { Console.WriteLine("Error: " + ex.Message); }
            }
            host.Stop();
        }
    }
}
