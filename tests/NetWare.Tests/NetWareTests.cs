// Novell's controls as NetWareServer and iAdminMMP use them (interop NWSrvAdmLib, NWDirAuthLib), served here by
// the NetWare stand-in from the test's copy of its data file.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using NWSrvAdmLib;
using Xunit;

/// <summary>
/// Drives a server-administration COM control and a directory-login control through interop
/// interfaces, creating each from its CoClass. The tests list the loaded modules, load and unload a
/// module, change a settable parameter and put it back, and try logins. Changes made through one
/// server object are checked through a fresh one from Server().
/// </summary>
public class NetWareTests
{
    /// <summary>
    /// What VB's "New" does with an interface: creates the class its CoClass names.
    /// </summary>
    private static T New<T>()
    {
        // Uses the first CoClassAttribute on T; if T has none, indexing the empty array throws
        // IndexOutOfRangeException.
        return (T)Activator.CreateInstance(((CoClassAttribute)typeof(T).GetCustomAttributes(typeof(CoClassAttribute), false)[0]).CoClass);
    }

    private static NWSrvAdm Server()
    {
        NWSrvAdm server = New<NWSrvAdm>();
        server.FullName = @"\\FS1";
        return server;
    }

    private static List<string> Modules(NWSrvAdm server)
    {
        List<string> modules = new List<string>();
        // The walk starts with First and then calls Next. It stops at an empty string.
        for (string name = (string)server.Call("NET:Module:Name:First"); name != ""; name = (string)server.Call("NET:Module:Name:Next"))
            modules.Add(name);
        return modules;
    }

    [Fact]
    public void ModuleNamesWalkTheLoadedModulesAndEndEmpty()
    {
        List<string> modules = Modules(Server());
        // Only the first five names are checked, in load order; the list may hold more.
        Assert.Equal(new[] { "SERVER.NLM", "NMXSERV.NLM", "DS.NLM", "MONITOR.NLM", "TCPIP.NLM" }, modules.GetRange(0, 5));
        Assert.DoesNotContain("BACKUP.NLM", modules);
    }

    [Fact]
    public void LoadNLMShowsTheModuleInTheListAndUnloadNLMTakesItOut()
    {
        NWSrvAdm server = Server();
        // The short, lowercase name "remote" is accepted and is later listed as REMOTE.NLM.
        Assert.True(server.LoadNLM("remote", "/P=secret"));
        Assert.Contains("REMOTE.NLM", Modules(server));
        Assert.Equal("Remote Console", ((dynamic)server.Call("NET:Module:Info", "REMOTE.NLM")).Description);
        // Loading a module that is already loaded returns false.
        Assert.False(server.LoadNLM("REMOTE.NLM", ""));
        Assert.True(server.UnloadNLM("REMOTE.NLM"));
        // A new server object no longer lists it, so the unload is seen outside this instance.
        Assert.DoesNotContain("REMOTE.NLM", Modules(Server()));
        Assert.False(server.LoadNLM("NOSUCH.NLM", ""));
        Assert.Throws<ArgumentException>(() => server.Call("NET:Module:Info", "REMOTE.NLM"));
    }

    [Fact]
    public void SettingAParameterChangesWhatSettableGetReturns()
    {
        NWSrvAdm server = Server();
        Assert.Equal("Time", server.Call("NET:Settable:Category", 8));
        string before = server["Time Zone"];
        // Lowercase "time zone" sets the same parameter read as "Time Zone".
        server["time zone"] = "EST5EDT";
        try
        {
            dynamic parameter = Server().Call("NET:Settable:Get", 8, 0);
            Assert.Equal(0, parameter.Error);
            Assert.Equal("Time Zone", parameter.ParameterName);
            Assert.Equal("EST5EDT", parameter.ParameterValue);
            // Index 1 in category 8 reports Error 1, while index 0 gave 0.
            Assert.Equal(1, ((dynamic)server.Call("NET:Settable:Get", 8, 1)).Error);
        }
        finally
        {
            // Restored in finally because the change is visible to later server objects.
            server["Time Zone"] = before;
        }
        Assert.Throws<ArgumentException>(() => server["No Such Parameter"] = "1");
    }

    [Fact]
    public void LoginAcceptsATreeUserAndThrowsOnAWrongServerUserOrPassword()
    {
        NWDirAuthLib.NWDirAuth auth = New<NWDirAuthLib.NWDirAuth>();
        auth.Login(@"NDS:\\FS1\sales\corp\JSMITH", "secret");
        // The lowercase user name still gets past the name check here; only the wrong password is
        // varied.
        Assert.ThrowsAny<Exception>(() => auth.Login(@"NDS:\\FS1\sales\corp\jsmith", "wrong"));
        Assert.ThrowsAny<Exception>(() => auth.Login(@"NDS:\\FS1\corp\jsmith", "secret"));
        Assert.ThrowsAny<Exception>(() => auth.Login(@"NDS:\\FS9\sales\corp\jsmith", "secret"));
    }
}
