// Stand-in (stubs/WindowsHost): the ActiveDs and ADSSECURITYLib COM types that WindowsServer's NTFS
// operations use. ADsSecurity reads and writes the DACL of a path ("FILE://C:\Data") from the
// <Acl Path=".."> elements of the WindowsHost data file, one <Ace Trustee=".." AccessMask=".."/> each.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using WindowsHost;

namespace ActiveDs
{
    /// <summary>
    /// Entries carry only Trustee and AccessMask, without the ACE type and flags of the ADSI
    /// interfaces. SetSecurityDescriptor replaces the data file's Ace elements for the path with
    /// the list's entries, with generic rights mapped to file rights.
    /// </summary>
    public interface AccessControlEntry
    {
        string Trustee { get; set; }
        int AccessMask { get; set; }
    }

    public class AccessControlEntryClass : AccessControlEntry
    {
        public string Trustee { get; set; }
        public int AccessMask { get; set; }
    }

    public interface AccessControlList : IEnumerable
    {
        void AddAce(object ace);
        void RemoveAce(object ace);
    }

    public class AccessControlListClass : AccessControlList
    {
        internal readonly List<AccessControlEntry> Entries = new List<AccessControlEntry>();

        public void AddAce(object ace) { Entries.Add((AccessControlEntry)ace); }
        public void RemoveAce(object ace) { Entries.Remove((AccessControlEntry)ace); }

        public IEnumerator GetEnumerator() { return Entries.GetEnumerator(); }
    }

    public interface SecurityDescriptor
    {
        object DiscretionaryAcl { get; set; }
    }

    public class SecurityDescriptorClass : SecurityDescriptor
    {
        internal string Path;
        public object DiscretionaryAcl { get; set; }
    }
}

namespace ADSSECURITYLib
{
    using ActiveDs;

    public class ADsSecurity
    {
        static XElement Acl(Store store, string path)
        {
            var acl = store.Root.Elements("Acl").FirstOrDefault(a => Store.Same((string)a.Attribute("Path"), path));
            if (acl == null) throw Store.Fail(unchecked((int)0x80070002), "The system cannot find the file specified.");
            return acl;
        }

        public object GetSecurityDescriptor(object objectPath)
        {
            string path = Convert.ToString(objectPath);
            if (path.StartsWith("FILE://", StringComparison.OrdinalIgnoreCase)) path = path.Substring(7);
            var dacl = new AccessControlListClass();
            foreach (var ace in Acl(new Store(), path).Elements("Ace"))
                dacl.AddAce(new AccessControlEntryClass { Trustee = (string)ace.Attribute("Trustee"), AccessMask = (int)ace.Attribute("AccessMask") });
            // Only DiscretionaryAcl is filled. The descriptor has no owner, group or system ACL,
            // unlike an ADSI one.
            return new SecurityDescriptorClass { Path = path, DiscretionaryAcl = dacl };
        }

        public void SetSecurityDescriptor(object securityDescriptor)
        {
            var sd = (SecurityDescriptorClass)securityDescriptor;
            var store = new Store();
            var acl = Acl(store, sd.Path);
            acl.RemoveNodes();
            foreach (var ace in ((AccessControlListClass)sd.DiscretionaryAcl).Entries)
                acl.Add(new XElement("Ace", new XAttribute("Trustee", ace.Trustee ?? ""), new XAttribute("AccessMask", FileRights(ace.AccessMask))));
            store.Save();
        }

        // Windows stores a file's ACE with each generic right (all, read, write, execute) mapped
        // to the file rights it stands for; the other bits are kept.
        static int FileRights(int mask)
        {
            int[,] generic = { { 0x10000000, 0x1F01FF }, { unchecked((int)0x80000000), 0x120089 }, { 0x40000000, 0x120116 }, { 0x20000000, 0x1200A0 } };
            for (int i = 0; i < 4; i++)
                if ((mask & generic[i, 0]) != 0) mask = mask & ~generic[i, 0] | generic[i, 1];
            return mask;
        }
    }
}
