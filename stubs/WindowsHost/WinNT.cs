// Stand-in (stubs/WindowsHost): ADSI's WinNT provider of a Windows server ("WinNT:" paths): the
// domains, the computer with its users, groups and print queues, kept in the data file as
// <Domain>, <User>, <Group> (with <Member> names) and <PrintQueue> (with <Job>) elements.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace WindowsHost
{
    public static class WinNT
    {
        // WinNT: | WinNT://server[,computer|,domain] | WinNT://server/name[,user|,group]
        public static object Bind(Store store, string path)
        {
            if (path == "") return new AdsContainer(store, null);
            if (!path.StartsWith("//")) throw Store.Fail(unchecked((int)0x80005000), "An invalid directory pathname was passed");
            path = path.Substring(2);
            string kind = null;
            int comma = path.IndexOf(',');
            if (comma >= 0) { kind = path.Substring(comma + 1).Trim(); path = path.Substring(0, comma); }
            var parts = path.Split('/');
            store.CheckServer(parts[0]);
            var container = new AdsContainer(store, parts[0]);
            if (parts.Length == 1) return container;
            // Only the first and last parts of the path are used, so a middle domain or computer
            // name is never checked, where ADSI binds through each part.
            return container.Find(kind, parts[parts.Length - 1]);
        }
    }

    // The namespace object (server null: its children are the domains) or a computer or domain,
    // whose children are the users, groups and print queues; Filter picks classes.
    public class AdsContainer : LateObject, IEnumerable
    {
        readonly Store store;
        readonly string server;
        string[] filter = new string[0];

        public AdsContainer(Store store, string server) { this.store = store; this.server = server; }

        static readonly string[] Classes = { "User", "Group", "PrintQueue" };

        public IEnumerator GetEnumerator()
        {
            // A computer's children here are only users, groups and print queues, read from the
            // file's root whatever the server; ADSI's computer also holds services and other
            // objects.
            IEnumerable<AdsObject> children = server == null
                ? store.Root.Elements("Domain").Select(e => new AdsObject(store, e, "Domain"))
                : store.Root.Elements().Where(e => Classes.Contains(e.Name.LocalName)).Select(e => new AdsObject(store, e, e.Name.LocalName));
            return children.Where(c => filter.Length == 0 || filter.Any(f => Store.Same(f, c.ClassName))).ToList().GetEnumerator();
        }

        internal AdsObject Find(string kind, string name)
        {
            var found = store.Root.Elements()
                .Where(e => kind == null ? Classes.Contains(e.Name.LocalName) : Store.Same(e.Name.LocalName, kind))
                .FirstOrDefault(e => Store.Same((string)e.Attribute("Name"), name));
            if (found != null) return new AdsObject(store, found, found.Name.LocalName);
            if (Store.Same(kind, "group")) throw Store.Fail(unchecked((int)0x800708AC), "The group name could not be found.");
            if (Store.Same(kind, "printQueue")) throw Store.Fail(unchecked((int)0x80070709), "The printer name is invalid.");
            throw Store.Fail(unchecked((int)0x800708AD), "The user name could not be found.");
        }

        public override bool Set(string name, object value)
        {
            if (!Store.Same(name, "Filter")) return false;
            filter = value is Array ? ((Array)value).Cast<object>().Select(Convert.ToString).ToArray() : new[] { Convert.ToString(value) };
            return true;
        }

        public override object Invoke(string name, object[] args)
        {
            switch (name.ToLowerInvariant())
            {
                case "getobject": return Find(Convert.ToString(args[0]), Convert.ToString(args[1]));
                case "create":
                    // A new user or group is added by its SetInfo.
                    string kind = Classes.First(c => Store.Same(c, Convert.ToString(args[0])));
                    // A duplicate name fails here at Create, while ADSI reports an existing
                    // account only when SetInfo commits it.
                    if (store.Root.Elements(kind).Any(e => Store.Same((string)e.Attribute("Name"), Convert.ToString(args[1]))))
                        throw Store.Fail(unchecked((int)0x800708B0), "The account already exists.");
                    var element = new XElement(kind, new XAttribute("Name", args[1]));
                    if (kind == "User") element.SetAttributeValue("UserFlags", 0x201);
                    return new AdsObject(store, element, kind);
                case "delete":
                    var gone = Find(Convert.ToString(args[0]), Convert.ToString(args[1]));
                    gone.Element.Remove();
                    foreach (var member in store.Root.Elements("Group").Elements("Member").Where(m => Store.Same(m.Value, gone.Name)).ToList())
                        member.Remove();
                    store.Save();
                    return null;
            }
            throw Missing(name);
        }
    }

    // A domain, user, group or print queue.
    public class AdsObject : LateObject
    {
        readonly Store store;
        internal readonly XElement Element;
        internal readonly string ClassName;

        public AdsObject(Store store, XElement element, string className) { this.store = store; Element = element; ClassName = className; }

        internal string Name { get { return (string)Element.Attribute("Name"); } }

        // UserFlags bits that ADSI also shows as properties.
        static readonly Dictionary<string, int> FlagProperties = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase)
            { { "AccountDisabled", 0x2 }, { "IsAccountLocked", 0x10 }, { "PasswordExpired", 0x800000 } };

        int Flags
        {
            get { return (int)Element.Attribute("UserFlags"); }
            set { Element.SetAttributeValue("UserFlags", value); }
        }

        object Read(string name)
        {
            int bit;
            if (ClassName == "User" && FlagProperties.TryGetValue(name, out bit))
                return Store.Same(name, "PasswordExpired") ? (object)((Flags & bit) != 0 ? 1 : 0) : (Flags & bit) != 0;
            if (Store.Same(name, "UserFlags")) return Flags;
            var attribute = Element.Attributes().FirstOrDefault(a => Store.Same(a.Name.LocalName, name));
            if (attribute != null) return attribute.Value;
            if (Store.Same(name, "FullName") || Store.Same(name, "Description")) return "";
            throw Missing(name);
        }

        void Write(string name, object value)
        {
            int bit;
            if (ClassName == "User" && FlagProperties.TryGetValue(name, out bit))
                Flags = Convert.ToBoolean(value) ? Flags | bit : Flags & ~bit;
            else if (Store.Same(name, "UserFlags")) Flags = Convert.ToInt32(value);
            else Element.SetAttributeValue(Store.Same(name, "FullName") ? "FullName" : Store.Same(name, "Description") ? "Description" : name, value);
        }

        public override bool Set(string name, object value)
        {
            Write(name, value);
            return true;
        }

        static string LastName(object adsPath)
        {
            string path = Convert.ToString(adsPath);
            return path.Substring(path.LastIndexOf('/') + 1);
        }

        public override object Invoke(string name, object[] args)
        {
            switch (name.ToLowerInvariant())
            {
                case "name": return Name;
                case "class": return ClassName;
                case "adspath":
                    var computer = store.Computer;
                    return ClassName == "Domain" ? "WinNT://" + Name
                        : "WinNT://" + (string)computer.Attribute("Domain") + "/" + (string)computer.Attribute("Name") + "/" + Name;
                case "get": return Read(Convert.ToString(args[0]));
                case "put": Write(Convert.ToString(args[0]), args[1]); return null;
                case "setinfo":
                    if (Element.Parent == null) store.Root.Add(Element);
                    store.Save();
                    return null;
                case "setpassword":
                    Element.SetAttributeValue("Password", args[0]);
                    if (Element.Parent != null) store.Save();
                    return null;
                case "members":
                    // This list can only be enumerated, without the Count and Filter of ADSI's
                    // members object; a member name that matches no user or group is dropped.
                    return new LateList(Element.Elements("Member")
                        .Select(m => store.Root.Elements("User").Concat(store.Root.Elements("Group"))
                            .FirstOrDefault(e => Store.Same((string)e.Attribute("Name"), m.Value)))
                        .Where(e => e != null).Select(e => (object)new AdsObject(store, e, e.Name.LocalName)));
                case "add":
                    // Only the name after the last slash is kept and it is not looked up, so an
                    // account that doesn't exist is added here, where ADSI fails.
                    if (Element.Elements("Member").Any(m => Store.Same(m.Value, LastName(args[0]))))
                        throw Store.Fail(unchecked((int)0x80070562), "The specified account name is already a member of the group.");
                    Element.Add(new XElement("Member", LastName(args[0])));
                    store.Save();
                    return null;
                case "remove":
                    var member = Element.Elements("Member").FirstOrDefault(m => Store.Same(m.Value, LastName(args[0])));
                    if (member == null)
                        throw Store.Fail(unchecked((int)0x80070561), "The specified account name is not a member of the group.");
                    member.Remove();
                    store.Save();
                    return null;
                case "printjobs": return new PrintJobs(store, Element);
            }
            return Read(name);
        }
    }

    // A print queue's jobs, removed by their JobID.
    public class PrintJobs : LateObject
    {
        readonly Store store;
        readonly XElement queue;
        public PrintJobs(Store store, XElement queue) { this.store = store; this.queue = queue; }

        public override object Invoke(string name, object[] args)
        {
            // Only Remove is handled: the jobs can't be listed, while ADSI's print job collection
            // can be enumerated.
            if (!Store.Same(name, "Remove")) throw Missing(name);
            var job = queue.Elements("Job").FirstOrDefault(j => (string)j.Attribute("JobID") == Convert.ToString(args[0]));
            if (job == null) throw Store.Fail(unchecked((int)0x80070057), "The parameter is incorrect.");
            job.Remove();
            store.Save();
            return null;
        }
    }
}
