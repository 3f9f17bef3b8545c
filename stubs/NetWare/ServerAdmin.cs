// Stand-in for a NetWare server behind Novell's NWSrvAdm control (interop NWSrvAdmLib), which cannot be
// had here (no COM, no NetWare server). On non-Windows builds it is compiled into NWSrvAdmLib and
// named by the CoClass of NWSrvAdmLib.NWSrvAdm, so VB's "New NWSrvAdmLib.NWSrvAdm" creates it.
// It serves the calls of NetWareServer's Operations from the data file (NetWareData.cs) and saves changes.
namespace NetWare
{
    using System;
    using System.Collections.Generic;
    using System.Dynamic;
    using System.Xml;

    /// <summary>
    /// Answers the NWSrvAdm members for one server from the XML data file. The file is loaded anew
    /// on each use and saved after each change: a parameter value, a broadcast, or a module loaded
    /// or unloaded. FullName has to be set first. Until it names a server the file holds, the
    /// indexer, Call, LoadNLM, UnloadNLM and ExecuteProfile throw.
    /// </summary>
    public class ServerAdmin : NWSrvAdmLib.NWSrvAdm
    {
        private string serverName;
        private int moduleCursor;
        private readonly List<string> libraries = new List<string>();

        public string FullName
        {
            get { return @"\\" + serverName; }
            set { serverName = NetWareData.Server(NetWareData.Load(), value.TrimStart('\\')).GetAttribute("Name"); }
        }

        public string this[string Name]
        {
            get { return Parameter(Server(NetWareData.Load()), Name).GetAttribute("Value"); }
            set
            {
                XmlDocument data = NetWareData.Load();
                Parameter(Server(data), Name).SetAttribute("Value", value);
                NetWareData.Save(data);
            }
        }

        /// <summary>
        /// Runs the calls of the server's NMX interface; names are compared without case.
        /// Settable, connection and address replies are objects whose fields are read late-bound.
        /// </summary>
        public object Call(string Name, object Param1, object Param2, object Param3, object Param4, object Param5, object Param6, object Param7, object Param8, object Param9, object Param10)
        {
            XmlDocument data = NetWareData.Load();
            XmlElement server = Server(data);
            string call = Name.ToUpperInvariant();
            if (call.StartsWith("NET:STAT:"))
            {
                XmlElement stat = NetWareData.Find(server, "Stat", Name.Substring(9));
                if (stat == null)
                    throw new ArgumentException("Unknown statistic " + Name);
                return stat.InnerText;
            }
            XmlNodeList modules = server.SelectNodes("Module[@Loaded='True']");
            XmlNodeList categories = server.SelectNodes("Category");
            XmlNodeList connections = server.SelectNodes("Connection");
            XmlNodeList screens = server.SelectNodes("Screen");
            // The loaded-library list lives in this instance only, so every new ServerAdmin must
            // send NMX:LIB:LOAD for SCREEN again before any SCREEN call.
            if (call.StartsWith("SCREEN:") && !libraries.Contains("SCREEN"))
                throw new InvalidOperationException("The NMX library SCREEN is not loaded.");
            switch (call)
            {
                case "NET:MODULE:NAME:FIRST":
                    moduleCursor = 0;
                    goto case "NET:MODULE:NAME:NEXT";
                case "NET:MODULE:NAME:NEXT":
                    return moduleCursor < modules.Count ? ((XmlElement)modules[moduleCursor++]).GetAttribute("Name") : "";
                case "NET:MODULE:INFO":
                    XmlElement module = NetWareData.Find(server, "Module[@Loaded='True']", (string)Param1);
                    if (module == null)
                        throw new ArgumentException("The module " + Param1 + " is not loaded.");
                    return Reply(module);
                case "NET:SETTABLE:CATEGORY":
                    return ((XmlElement)categories[Convert.ToInt32(Param1)]).GetAttribute("Name");
                case "NET:SETTABLE:FIRST":
                case "NET:SETTABLE:GET":
                    int category = Convert.ToInt32(Param1), sequence = call.EndsWith("FIRST") ? 0 : Convert.ToInt32(Param2);
                    XmlNode parameter = category < categories.Count ? categories[category].SelectNodes("Parameter")[sequence] : null;
                    return Reply(null, "Error", parameter == null ? 1 : 0, "Sequence", sequence,
                        "ParameterName", parameter == null ? "" : ((XmlElement)parameter).GetAttribute("Name"),
                        "ParameterValue", parameter == null ? "" : ((XmlElement)parameter).GetAttribute("Value"));
                case "NET:CONNECTION:MAX":
                    return connections.Count;
                case "NET:CONNECTION:INFO":
                    XmlNode connection = connections[Convert.ToInt32(Param1) - 1];
                    return connection == null ? Reply(null, "Error", 1, "Name", "") : Reply((XmlElement)connection, "Error", 0);
                case "NET:INTERNET:ADDRESS":
                    return Reply((XmlElement)connections[Convert.ToInt32(Param1) - 1]);
                case "NET:BROADCAST:SEND":
                    server.AppendChild(data.CreateElement("Broadcast")).InnerText = (string)Param1;
                    NetWareData.Save(data);
                    return true;
                // Only the SCREEN library can be loaded; any other name gives False.
                case "NMX:LIB:LOAD":
                    if (!string.Equals((string)Param1, "SCREEN", StringComparison.OrdinalIgnoreCase))
                        return false;
                    libraries.Add("SCREEN");
                    return true;
                case "SCREEN:FIRST":
                    return screens.Count > 0 ? 1 : 0;
                case "SCREEN:NEXT":
                    return Convert.ToInt32(Param1) < screens.Count ? Convert.ToInt32(Param1) + 1 : 0;
                case "SCREEN:NAME":
                    return ((XmlElement)screens[Convert.ToInt32(Param1) - 1]).GetAttribute("Name");
                case "SCREEN:TEXT":
                    return screens[Convert.ToInt32(Param1) - 1].InnerText;
            }
            // Calls outside the handful above throw here rather than reaching a server's NMX
            // interface.
            throw new ArgumentException("Unknown call " + Name);
        }

        public bool LoadNLM(string NLMName, string Parameters)
        {
            return SetLoaded(NLMName, true, Parameters);
        }

        public bool UnloadNLM(string NLMName)
        {
            return SetLoaded(NLMName, false, "");
        }

        /// <summary>
        /// Runs the LOAD and UNLOAD lines of the server's NCF file; False when there is no such file.
        /// </summary>
        public bool ExecuteProfile(string NCFFileName)
        {
            XmlElement file = NetWareData.Find(Server(NetWareData.Load()), "NCF", NCFFileName);
            if (file == null)
                return false;
            // Only LOAD and UNLOAD lines act. Any other console command in the NCF text is
            // skipped, where a NetWare server would run it.
            foreach (string line in file.InnerText.Split('\n'))
            {
                string[] words = line.Trim().Split(new[] { ' ' }, 3);
                if (words.Length > 1 && words[0].ToUpperInvariant() == "LOAD")
                    LoadNLM(words[1], words.Length > 2 ? words[2] : "");
                else if (words.Length > 1 && words[0].ToUpperInvariant() == "UNLOAD")
                    UnloadNLM(words[1]);
            }
            return true;
        }

        /// <summary>
        /// Shows nothing, where the Novell control opens its about dialog.
        /// </summary>
        public void AboutBox()
        {
        }

        private XmlElement Server(XmlDocument data)
        {
            if (serverName == null)
                throw new InvalidOperationException("FullName names no server.");
            return NetWareData.Server(data, serverName);
        }

        private static XmlElement Parameter(XmlElement server, string name)
        {
            foreach (XmlElement category in server.SelectNodes("Category"))
            {
                XmlElement parameter = NetWareData.Find(category, "Parameter", name);
                if (parameter != null)
                    return parameter;
            }
            throw new ArgumentException("Unknown parameter " + name);
        }

        /// <summary>
        /// Loads or unloads a module found by its name, with or without ".NLM"; False when there is
        /// no such module or it is already in that state.
        /// </summary>
        private bool SetLoaded(string name, bool loaded, string parameters)
        {
            XmlDocument data = NetWareData.Load();
            XmlElement server = Server(data);
            XmlElement module = NetWareData.Find(server, "Module", name) ?? NetWareData.Find(server, "Module", name + ".NLM");
            if (module == null || module.GetAttribute("Loaded") == loaded.ToString())
                return false;
            module.SetAttribute("Loaded", loaded.ToString());
            module.SetAttribute("Parameters", parameters);
            NetWareData.Save(data);
            return true;
        }

        /// <summary>
        /// A reply with the attributes of an element, then the given name and value pairs.
        /// </summary>
        private static object Reply(XmlElement element, params object[] fields)
        {
            IDictionary<string, object> reply = new ExpandoObject();
            if (element != null)
                foreach (XmlAttribute attribute in element.Attributes)
                    reply[attribute.Name] = attribute.Value;
            for (int i = 0; i < fields.Length; i += 2)
                reply[(string)fields[i]] = fields[i + 1];
            return reply;
        }
    }
}
