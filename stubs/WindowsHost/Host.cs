// Stand-in (stubs/WindowsHost): a Windows server as VB's GetObject reaches it, WMI ("winmgmts:")
// and ADSI ("WinNT:"), for the callers in WindowsServer, welbeNor and the console. All state is in one XML data file,
// read at each GetObject and saved by each call that changes it; the environment variable
// WINDOWSHOST_DATA names the file, else the WindowsHost.xml nearest above this library is used
// (the install folder's, for every program and module there).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Dynamic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Xml.Linq;

namespace WindowsHost
{
    public static class Host
    {
        public static object GetObject(string pathName, string className)
        {
            var store = new Store();
            if (pathName != null && pathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase))
                return Wmi.Bind(store, pathName.Substring(9));
            if (pathName != null && pathName.StartsWith("WinNT:", StringComparison.OrdinalIgnoreCase))
                return WinNT.Bind(store, pathName.Substring(6));
            throw Store.Fail(unchecked((int)0x800A01AD), "Cannot create ActiveX component.");
        }
    }

    // The data file: its root holds the computer, the WMI namespaces, the accounts and the ACLs.
    public class Store
    {
        public readonly XDocument Doc;
        readonly string file;

        public Store()
        {
            file = Environment.GetEnvironmentVariable("WINDOWSHOST_DATA");
            for (var folder = Path.GetDirectoryName(new Uri(typeof(Store).Assembly.CodeBase).LocalPath);
                 string.IsNullOrEmpty(file) && folder != null; folder = Path.GetDirectoryName(folder))
                if (File.Exists(Path.Combine(folder, "WindowsHost.xml"))) file = Path.Combine(folder, "WindowsHost.xml");
            Doc = XDocument.Load(file);
        }

        public XElement Root { get { return Doc.Root; } }
        public XElement Computer { get { return Root.Element("Computer"); } }

        public void Save() { Doc.Save(file); }

        // The server names this machine answers to: its own, the data file's, its domains'.
        public void CheckServer(string name)
        {
            name = name ?? "";
            var names = new[] { "", ".", "localhost", "127.0.0.1", Environment.MachineName, (string)Computer.Attribute("Name") }
                .Concat(Root.Elements("Domain").Select(d => (string)d.Attribute("Name")));
            if (!names.Any(n => Same(n, name)))
                throw Fail(unchecked((int)0x800706BA), "The RPC server is unavailable.");
        }

        // Names compare as Windows compares them, without case.
        public static bool Same(string a, string b) { return string.Equals(a, b, StringComparison.OrdinalIgnoreCase); }

        public static COMException Fail(int hresult, string message) { return new COMException(message, hresult); }
    }

    // An object reached by late binding: a member read, a call and a member write come here.
    public abstract class LateObject : DynamicObject
    {
        public abstract object Invoke(string name, object[] args);
        // False for a member that can't be written: VB's copy-back of an argument then skips it.
        public virtual bool Set(string name, object value) { return false; }

        protected static MissingMemberException Missing(string name)
        {
            return new MissingMemberException("Object doesn't support this property or method: " + name);
        }

        // Omitted arguments of a late call arrive as Missing.
        protected static object Arg(object[] args, int i)
        {
            return i < args.Length && !(args[i] is Missing) ? args[i] : null;
        }

        public override bool TryGetMember(GetMemberBinder binder, out object result)
        {
            result = Invoke(binder.Name, new object[0]);
            return true;
        }

        public override bool TryInvokeMember(InvokeMemberBinder binder, object[] args, out object result)
        {
            result = Invoke(binder.Name, args);
            return true;
        }

        public override bool TrySetMember(SetMemberBinder binder, object value)
        {
            return Set(binder.Name, value);
        }
    }

    // A late-bound collection, as WMI and ADSI hand them out.
    public class LateList : LateObject, IEnumerable
    {
        readonly List<object> items;
        public LateList(IEnumerable<object> items) { this.items = items.ToList(); }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

        public override object Invoke(string name, object[] args) { throw Missing(name); }
    }
}
