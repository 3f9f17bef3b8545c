// Stand-in (stubs/WindowsHost): WMI of a Windows server ("winmgmts:" monikers). Instances are the
// elements of a <Namespace> in the data file, named by their class; a scalar property is an
// attribute, an array property is repeated child elements. The methods the callers use change
// the instances and save the file.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace WindowsHost
{
    public static class Wmi
    {
        // winmgmts:[{security}!][\\server][\namespace][:class], with / for \ as well.
        public static object Bind(Store store, string moniker)
        {
            if (moniker.StartsWith("{"))
            {
                // The security settings inside the braces are skipped and have no effect here,
                // unlike WMI, which applies them to the connection.
                int end = moniker.IndexOf('}');
                moniker = moniker.Substring(end + 1);
                if (moniker != "" && !moniker.StartsWith("!"))
                    throw Store.Fail(unchecked((int)0x800401E4), "Invalid syntax");
            }
            string path = moniker.TrimStart('!').Replace('/', '\\');
            string server = "";
            if (path.StartsWith("\\\\"))
            {
                path = path.Substring(2);
                int cut = path.IndexOf('\\');
                server = cut < 0 ? path : path.Substring(0, cut);
                path = cut < 0 ? "" : path.Substring(cut + 1);
            }
            store.CheckServer(server);
            string className = null;
            int colon = path.IndexOf(':');
            if (colon >= 0) { className = path.Substring(colon + 1); path = path.Substring(0, colon); }
            if (path == "") path = "root\\cimv2";
            var ns = store.Root.Elements("Namespace").FirstOrDefault(n => Store.Same((string)n.Attribute("Name"), path));
            if (ns == null) throw Store.Fail(unchecked((int)0x8004100E), "Invalid namespace");
            var services = new WmiServices(store, ns);
            return className == null ? (object)services : services.Get(className);
        }

        // A CIM datetime, as WMI gives dates.
        public static string Now(double addDays = 0)
        {
            // The offset is always +000 though the time is local, where WMI writes the local
            // offset in minutes; the microseconds are always zero.
            return DateTime.Now.AddDays(addDays).ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture) + ".000000+000";
        }
    }

    public class WmiServices : LateObject
    {
        internal readonly Store Store;
        internal readonly XElement Namespace;

        public WmiServices(Store store, XElement ns) { Store = store; Namespace = ns; }

        /// <summary>
        /// The select list is ignored and whole instances come back; at most one where Property =
        /// value is read, with everything after the = taken as one value, so WQL's AND, OR and LIKE
        /// don't work here.
        /// </summary>
        static readonly Regex Wql = new Regex(@"^\s*select\s+.+?\s+from\s+(\w+)(?:\s+where\s+(\w+)\s*=\s*(.+?))?\s*$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);

        public override object Invoke(string name, object[] args)
        {
            switch (name.ToLowerInvariant())
            {
                case "execquery": return ExecQuery((string)args[0]);
                case "instancesof": return new LateList(Instances((string)args[0]));
                case "get": return Get((string)args[0]);
                // The argument is ignored: every class that has instances in this namespace is
                // listed, not only subclasses of the named one.
                case "subclassesof":
                    return new LateList(Namespace.Elements().Select(e => e.Name.LocalName).Distinct()
                        .Select(c => (object)new WmiClass(this, c)));
            }
            throw Missing(name);
        }

        LateList ExecQuery(string query)
        {
            var m = Wql.Match(query);
            if (!m.Success) throw Store.Fail(unchecked((int)0x80041017), "Invalid query");
            var found = Instances(m.Groups[1].Value);
            if (m.Groups[2].Success)
            {
                string value = m.Groups[3].Value;
                if (value.StartsWith("'") && value.EndsWith("'"))
                    value = Regex.Replace(value.Substring(1, value.Length - 2), @"\\(.)", "$1");
                found = found.Where(i => Store.Same(Convert.ToString(i.Read(m.Groups[2].Value)), value));
            }
            return new LateList(found.ToList());
        }

        // Instances of a class; __NAMESPACE instances are the namespaces one level below this one.
        internal IEnumerable<WmiInstance> Instances(string className)
        {
            if (Store.Same(className, "__NAMESPACE"))
            {
                string prefix = (string)Namespace.Attribute("Name") + "\\";
                return Store.Root.Elements("Namespace")
                    .Select(n => (string)n.Attribute("Name"))
                    .Where(n => n.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) && n.IndexOf('\\', prefix.Length) < 0)
                    .Select(n => new WmiInstance(this, new XElement("__NAMESPACE", new XAttribute("Name", n.Substring(prefix.Length)))))
                    .ToList();
            }
            // Only elements named exactly as the class match, so instances of subclasses are left
            // out, where WMI includes them for a superclass.
            return Namespace.Elements().Where(e => Store.Same(e.Name.LocalName, className))
                .Select(e => new WmiInstance(this, e)).ToList();
        }

        // "Class" gives the class object, "Class.Key=value" the instance with that key.
        internal object Get(string path)
        {
            int dot = path.IndexOf('.');
            // A class name is not checked: an unknown class gives a class object with no
            // instances, where WMI fails with not found.
            if (dot < 0) return new WmiClass(this, path);
            var key = path.Substring(dot + 1).Split(new[] { '=' }, 2);
            string value = key[1].Trim('"', '\'');
            var found = Instances(path.Substring(0, dot)).FirstOrDefault(i => Store.Same(Convert.ToString(i.Read(key[0])), value));
            if (found == null) throw Store.Fail(unchecked((int)0x80041002), "Not found");
            return found;
        }

        internal int NextNumber(string className, string key)
        {
            return Instances(className).Select(i => Convert.ToInt32(i.Read(key))).DefaultIfEmpty(0).Max() + 1;
        }
    }

    // The class object: its property names (those its instances carry), its instances, and the
    // static Create methods.
    public class WmiClass : LateObject
    {
        readonly WmiServices services;
        readonly string name;

        public WmiClass(WmiServices services, string name) { this.services = services; this.name = name; }

        public override object Invoke(string member, object[] args)
        {
            switch (member.ToLowerInvariant())
            {
                case "instances_": return new LateList(services.Instances(name));
                case "properties_":
                    // Property names come from the instances, so a class with none has no
                    // properties here, unlike WMI, which reads them from the class definition.
                    var names = services.Instances(name).SelectMany(i => i.PropertyNames()).Distinct();
                    return new LateList(names.Select(n => (object)new WmiProperty(n, null)));
                case "path_": return new WmiPath(name);
                case "create": return Create(args);
            }
            throw Missing(member);
        }

        int Create(object[] args)
        {
            var store = services.Store;
            XElement created;
            switch (name.ToLowerInvariant())
            {
                case "win32_process":
                    // Create(CommandLine, CurrentDirectory, ProcessStartupInformation, ProcessId)
                    string command = Convert.ToString(Arg(args, 0)).Trim();
                    string exe = command.StartsWith("\"") ? command.Substring(1).Split('"')[0] : command.Split(' ')[0];
                    // A program named by its path must be in one of the server's folders (9: path not found).
                    int cut = exe.LastIndexOf('\\');
                    if (cut > 0 && !services.Instances("Win32_Directory").Any(i => Store.Same((string)i.Read("Name"), exe.Substring(0, cut))))
                        return 9;
                    exe = exe.Substring(cut + 1);
                    // No program runs; an instance is only recorded, with an id three above the
                    // highest present (highest 100: NextNumber gives 101, so 104).
                    int id = services.NextNumber(name, "ProcessId") + 3;
                    created = new XElement("Win32_Process", new XAttribute("Name", exe), new XAttribute("Caption", exe),
                        new XAttribute("Description", exe), new XAttribute("CommandLine", command), new XAttribute("Handle", id),
                        new XAttribute("ProcessId", id), new XAttribute("Priority", 8), new XAttribute("PageFaults", 0),
                        new XAttribute("PageFileUsage", 0));
                    SetOut(args, 3, id);
                    break;
                case "win32_scheduledjob":
                    // Create(Command, StartTime, RunRepeatedly, DaysOfWeek, DaysOfMonth, InteractWithDesktop, JobId)
                    var time = Regex.Match(Convert.ToString(Arg(args, 1)), @"^\*{8}(\d\d)(\d\d)(\d\d)\.\d{6}[+-]\d{3}$");
                    if (!time.Success || int.Parse(time.Groups[1].Value) > 23 || int.Parse(time.Groups[2].Value) > 59)
                        return 21;
                    int job = services.NextNumber(name, "JobID");
                    created = new XElement("Win32_ScheduledJob", new XAttribute("JobID", job),
                        new XAttribute("Command", Convert.ToString(Arg(args, 0))), new XAttribute("StartTime", Arg(args, 1)),
                        new XAttribute("RunRepeatedly", Convert.ToString(Arg(args, 2) ?? false)),
                        new XAttribute("DaysOfWeek", Convert.ToString(Arg(args, 3) ?? 0)),
                        new XAttribute("DaysOfMonth", Convert.ToString(Arg(args, 4) ?? 0)),
                        new XAttribute("InteractWithDesktop", Convert.ToString(Arg(args, 5) ?? false)),
                        new XAttribute("JobStatus", "Success"), new XAttribute("Status", "OK"),
                        new XAttribute("Owner", "Administrator"), new XAttribute("TimeSubmitted", Wmi.Now()));
                    SetOut(args, 6, job);
                    break;
                case "win32_share":
                    // Create(Path, Name, Type, MaximumAllowed, Description)
                    string path = Convert.ToString(Arg(args, 0)), share = Convert.ToString(Arg(args, 1));
                    if (services.Instances(name).Any(i => Store.Same((string)i.Read("Name"), share))) return 22;
                    if (!services.Instances("Win32_Directory").Any(i => Store.Same((string)i.Read("Name"), path.TrimEnd('\\'))))
                        return 24;
                    created = new XElement("Win32_Share", new XAttribute("Name", share), new XAttribute("Path", path),
                        new XAttribute("Type", Convert.ToString(Arg(args, 2) ?? 0)), new XAttribute("Caption", share),
                        new XAttribute("Description", Convert.ToString(Arg(args, 4))), new XAttribute("Status", "OK"),
                        new XAttribute("AllowMaximum", Arg(args, 3) == null ? "True" : "False"));
                    if (Arg(args, 3) != null) created.SetAttributeValue("MaximumAllowed", Arg(args, 3));
                    break;
                default:
                    throw Missing("Create");
            }
            services.Namespace.Add(created);
            store.Save();
            return 0;
        }

        static void SetOut(object[] args, int i, object value) { if (i < args.Length) args[i] = value; }
    }

    public class WmiInstance : LateObject
    {
        readonly WmiServices services;
        readonly XElement element;

        public WmiInstance(WmiServices services, XElement element) { this.services = services; this.element = element; }

        internal IEnumerable<string> PropertyNames()
        {
            return element.Attributes().Select(a => a.Name.LocalName)
                .Concat(element.Elements().Select(e => e.Name.LocalName)).Distinct();
        }

        // A property: an attribute, or the child elements of an array property; null if unset.
        internal object Read(string name)
        {
            var attribute = element.Attributes().FirstOrDefault(a => Store.Same(a.Name.LocalName, name));
            if (attribute != null) return attribute.Value;
            var items = element.Elements().Where(e => Store.Same(e.Name.LocalName, name)).Select(e => e.Value).ToArray();
            return items.Length > 0 ? items : null;
        }

        void Write(string name, object value)
        {
            var array = value as Array;
            if (array != null && !(value is string))
            {
                element.Elements().Where(e => Store.Same(e.Name.LocalName, name)).Remove();
                foreach (var item in array) element.Add(new XElement(name, Convert.ToString(item)));
            }
            else element.SetAttributeValue(name, Convert.ToString(value, CultureInfo.InvariantCulture));
        }

        public override bool Set(string name, object value)
        {
            var known = PropertyNames().FirstOrDefault(n => Store.Same(n, name));
            Write(known ?? name, value);
            return true;
        }

        bool Flag(string name) { return Store.Same(Convert.ToString(Read(name)), "True"); }

        int Change(params object[] pairs)
        {
            for (int i = 0; i < pairs.Length; i += 2) Write((string)pairs[i], pairs[i + 1]);
            services.Store.Save();
            return 0;
        }

        static string[] Strings(object value)
        {
            var array = value as Array;
            if (array == null || value is string) throw Store.Fail(unchecked((int)0x80041005), "Type mismatch");
            return array.Cast<object>().Select(o => Convert.ToString(o)).ToArray();
        }

        public override object Invoke(string name, object[] args)
        {
            switch (name.ToLowerInvariant())
            {
                case "properties_":
                    if (args.Length > 0) return new WmiProperty(Convert.ToString(args[0]), Read(Convert.ToString(args[0])));
                    return new LateList(PropertyNames().Select(n => (object)new WmiProperty(n, Read(n))));
                case "put_": services.Store.Save(); return null;
                case "delete":
                case "terminate":
                    element.Remove();
                    services.Store.Save();
                    return 0;
                case "startservice":
                    // StartMode is not consulted, so a disabled service starts here, where WMI
                    // returns 14.
                    return Flag("Started") ? 10 : Change("State", "Running", "Started", "True");
                case "stopservice":
                    return Flag("Started") ? Change("State", "Stopped", "Started", "False") : 5;
                case "change":
                    // Change(DisplayName, PathName, ServiceType, ErrorControl, StartMode, DesktopInteract, StartName, StartPassword, ...)
                    string[] parameters = { "DisplayName", "PathName", "ServiceType", "ErrorControl", "StartMode", "DesktopInteract", "StartName", "StartPassword" };
                    for (int i = 0; i < parameters.Length; i++)
                        if (Arg(args, i) != null) Write(parameters[i], Arg(args, i));
                    return Change();
                case "setpriority":
                    // Priority classes to the base priorities WMI then reports.
                    var priorities = new Dictionary<int, int> { { 64, 4 }, { 16384, 6 }, { 32, 8 }, { 32768, 10 }, { 128, 13 }, { 256, 24 } };
                    int priority;
                    if (!priorities.TryGetValue(Convert.ToInt32(args[0]), out priority)) return 21;
                    return Change("Priority", priority);
                case "enabledhcp":
                    return Change("DHCPEnabled", "True", "DHCPLeaseObtained", Wmi.Now(), "DHCPLeaseExpires", Wmi.Now(8));
                case "renewdhcplease":
                    return Flag("DHCPEnabled") ? Change("DHCPLeaseObtained", Wmi.Now(), "DHCPLeaseExpires", Wmi.Now(8)) : 82;
                case "enablestatic":
                    return Change("IPAddress", Strings(args[0]), "IPSubnet", Strings(args[1]), "DHCPEnabled", "False");
                case "setgateways":
                    return Change("DefaultIPGateway", Strings(args[0]), "GatewayCostMetric", args.Length > 1 ? Strings(args[1]) : new[] { "1" });
                case "compress": return Change("Compressed", "True");
                case "uncompress": return Change("Compressed", "False");
                case "win32shutdown":
                    // Flags: 0 log off, 1 shut down, 2 reboot, +4 forced. Each is recorded; a log
                    // off also ends the console user's session.
                    int flags = Convert.ToInt32(args[0]);
                    services.Store.Root.Add(new XElement("Shutdown", new XAttribute("Flags", flags), new XAttribute("Time", Wmi.Now())));
                    if ((flags & 3) == 0)
                        foreach (var system in services.Instances("Win32_ComputerSystem")) system.Write("UserName", "");
                    services.Store.Save();
                    return 0;
            }
            // Any other member is read as a property, so Path_, Methods_ and the other members of
            // a WMI object give not found here.
            object value = Read(name);
            if (value == null && !services.Instances(element.Name.LocalName).Any(i => i.PropertyNames().Any(n => Store.Same(n, name))))
                throw Store.Fail(unchecked((int)0x80041002), "Not found: " + name);
            if (args.Length > 0 && value is Array) return ((Array)value).GetValue(Convert.ToInt32(args[0]));
            return value;
        }
    }

    public class WmiProperty : LateObject
    {
        readonly string name;
        readonly object value;
        public WmiProperty(string name, object value) { this.name = name; this.value = value; }

        public override object Invoke(string member, object[] args)
        {
            // Only Name and Value exist here; WMI's property object also has CIMType, IsArray,
            // Origin and Qualifiers_.
            if (Store.Same(member, "Name")) return name;
            if (Store.Same(member, "Value")) return value;
            throw Missing(member);
        }
    }

    public class WmiPath : LateObject
    {
        readonly string className;
        public WmiPath(string className) { this.className = className; }

        public override object Invoke(string member, object[] args)
        {
            // Only Class exists here; WMI's object path also has Path, RelPath, Server, Namespace
            // and more.
            if (Store.Same(member, "Class")) return className;
            throw Missing(member);
        }
    }
}
