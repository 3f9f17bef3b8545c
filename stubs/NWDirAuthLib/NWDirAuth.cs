// Stand-in for Novell's NWDirAuth client control (library NWDirAuthLib), which is not to be had
// here. Login checks an NDS name "NDS:\\SERVER\ctx\...\user" and its password against the tree's
// users in the NetWare stand-in's data file (see stubs/NetWare/NetWareData.cs) and throws when the
// server, the user or the password is wrong, as its callers (iAdminMMP's MMP.cs, NetWareServer's Operations.vb) expect.
namespace NWDirAuthLib
{
    using System;
    using System.Runtime.InteropServices;
    using System.Xml;
    using NetWare;

    [CoClass(typeof(NWDirAuthClass))]
    public interface NWDirAuth
    {
        void Login(string FullName, string Password);
    }

    public class NWDirAuthClass : NWDirAuth
    {
        public void Login(string FullName, string Password)
        {
            if (!FullName.StartsWith(@"NDS:\\", StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("Not an NDS name: " + FullName);
            string[] parts = FullName.Substring(6).Split('\\');
            XmlDocument data = NetWareData.Load();
            NetWareData.Server(data, parts[0]);
            string context = string.Join(".", parts, 1, Math.Max(parts.Length - 2, 0));
            foreach (XmlElement user in data.SelectNodes("/NetWare/Tree/User"))
                if (string.Equals(user.GetAttribute("Name"), parts[parts.Length - 1], StringComparison.OrdinalIgnoreCase)
                    && string.Equals(user.GetAttribute("Context"), context, StringComparison.OrdinalIgnoreCase)
                    && user.GetAttribute("Password") == Password)
                    return;
            throw new UnauthorizedAccessException("Unknown user or bad password: " + FullName);
        }
    }
}
