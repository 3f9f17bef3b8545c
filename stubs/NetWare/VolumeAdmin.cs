// Stand-in for a NetWare server's volumes behind Novell's NWVolAdm control (interop NWVolAdmLib), which
// cannot be had here. On non-Windows builds it is compiled into NWVolAdmLib and named by the
// CoClass of NWVolAdmLib.NWVolAdm, so VB's "New NWVolAdmLib.NWVolAdm" creates it. Volumes come from
// the data file (NetWareData.cs); mounting and dismounting are saved there.
namespace NetWare
{
    using System;
    using System.Xml;

    public class VolumeAdmin : NWVolAdmLib.NWVolAdm
    {
        private string serverName, volumeName;

        public string FullName
        {
            get { return @"\\" + serverName + @"\" + volumeName; }
            set
            {
                string[] parts = value.TrimStart('\\').Split('\\');
                serverName = parts[0];
                volumeName = parts.Length > 1 ? parts[1] : "";
                Volume(NetWareData.Load());
            }
        }

        public string HostServer { get { return NetWareData.Server(NetWareData.Load(), serverName).GetAttribute("Name"); } }
        public string LastModified { get { return Value("LastModified"); } }
        public bool Loaded { get { return bool.Parse(Value("Loaded")); } }
        public int PurgeableSpace { get { return int.Parse(Value("PurgeableSpace")); } }
        public bool Removable { get { return bool.Parse(Value("Removable")); } }
        public string ShortName { get { return Value("Name"); } }
        public int TotalSpace { get { return int.Parse(Value("TotalSpace")); } }
        public int UnusableSpace { get { return int.Parse(Value("UnusableSpace")); } }
        public int UsedSpace { get { return int.Parse(Value("UsedSpace")); } }

        /// <summary>
        /// Mounts the volume; False when it is mounted already.
        /// </summary>
        public bool Load()
        {
            return SetLoaded(true);
        }

        /// <summary>
        /// Dismounts the volume; False when it is not mounted.
        /// </summary>
        public bool Unload()
        {
            return SetLoaded(false);
        }

        public NWVolAdmLib.NWEntry FindEntry(string FullName)
        {
            throw new NotSupportedException("The NetWare stand-in keeps no directory entries.");
        }

        public void AboutBox()
        {
        }

        private XmlElement Volume(XmlDocument data)
        {
            XmlElement volume = NetWareData.Find(NetWareData.Server(data, serverName), "Volume", volumeName);
            if (volume == null)
                throw new ArgumentException("The volume " + volumeName + " was not found on " + serverName + ".");
            return volume;
        }

        private string Value(string name)
        {
            return Volume(NetWareData.Load()).GetAttribute(name);
        }

        private bool SetLoaded(bool loaded)
        {
            XmlDocument data = NetWareData.Load();
            XmlElement volume = Volume(data);
            if (bool.Parse(volume.GetAttribute("Loaded")) == loaded)
                return false;
            volume.SetAttribute("Loaded", loaded.ToString());
            NetWareData.Save(data);
            return true;
        }
    }
}
