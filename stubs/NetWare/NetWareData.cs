// Part of the NetWare stand-in (stubs/NetWare): reads and saves its one XML data file, which holds
// the NDS tree's users and the servers behind Novell's NWDirAuth, NWSrvAdm and NWVolAdm controls.
// The environment variable NETWARE_DATA names the file; by default it is NetWare.xml beside the
// started program (the install folder dist/, which the build fills from stubs/NetWare).
namespace NetWare
{
    using System;
    using System.Xml;

    internal static class NetWareData
    {
        internal static string FileName
        {
            get
            {
                return Environment.GetEnvironmentVariable("NETWARE_DATA")
                    ?? System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "NetWare.xml");
            }
        }

        internal static XmlDocument Load()
        {
            XmlDocument data = new XmlDocument();
            data.Load(FileName);
            return data;
        }

        internal static void Save(XmlDocument data)
        {
            data.Save(FileName);
        }

        /// <summary>
        /// The child element of the given kind whose Name is the given one, ignoring case as NetWare
        /// does; Nothing when there is none.
        /// </summary>
        internal static XmlElement Find(XmlNode parent, string kind, string name)
        {
            foreach (XmlElement element in parent.SelectNodes(kind))
                if (string.Equals(element.GetAttribute("Name"), name, StringComparison.OrdinalIgnoreCase))
                    return element;
            return null;
        }

        /// <summary>
        /// The server of that name; throws when the data file has no such server.
        /// </summary>
        internal static XmlElement Server(XmlDocument data, string name)
        {
            XmlElement server = Find(data.DocumentElement, "Server", name);
            if (server == null)
                throw new ArgumentException("The server " + name + " was not found.");
            return server;
        }
    }
}
