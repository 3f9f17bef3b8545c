/*
 * Checks user logins against Windows accounts or a directory service, lists the devices and
 * modules each user may reach, and sends requests on to module assemblies loaded at run time. The
 * listing, icon, handler and lookup methods reload ServerConfig.xml from the application folder on
 * each call. They read User and Device elements by child position rather than by element name.
 * IAM_MMP_Handler finds the named module, runs the device, access and module checks through the
 * IAM_Security_ helpers, and then calls the module's Request method by late binding. Failures come
 * back as small HTML pages from the IAM_Error_ methods.
 */
using System;
using System.ComponentModel;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Xml;
using System.Security.Principal;
using System.Runtime.InteropServices;
using NWDirAuthLib;
using System.Collections.Specialized;
using System.Reflection;
using System.Windows.Forms;

namespace iAdminMMP
{
 public class MMP
 {
  /// <summary>
  /// Audit logger used by IAM_AuthenticateUser; it is created once per MMP instance in the
  /// constructor.
  /// </summary>
  iAdminLog.iAdminLog iAdminLog;
  public          MMP()
  {
   iAdminLog=new iAdminLog.iAdminLog();    
  }

    /// <summary>
    /// Win32 LogonUser logon-type and provider values. The network logon type checks credentials
    /// without creating an interactive session.
    /// </summary>
    const long LOGON32_LOGON_INTERACTIVE = 2;
    const long LOGON32_LOGON_NETWORK = 3;
    const long LOGON32_LOGON_BATCH = 4;
    const long LOGON32_LOGON_SERVICE = 5;
    const long LOGON32_PROVIDER_DEFAULT = 0;
    const long LOGON32_PROVIDER_WINNT50 = 3;
    const long LOGON32_PROVIDER_WINNT40 = 2;
    const long LOGON32_PROVIDER_WINNT35 = 1; 

    /// <summary>
    /// The VBByRefStr marshaling passes each string by reference as an ANSI buffer, which is why
    /// callers pass the arguments with ref.
    /// </summary>
    [DllImport("advapi32.dll", EntryPoint="LogonUserA", ExactSpelling=true, CharSet=CharSet.Ansi, SetLastError=true)]
public static extern int LogonUserA([MarshalAs(UnmanagedType.VBByRefStr)] ref string lpszUsername, 
        [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpszDomain, 
        [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpszPassword, int dwLogonType, 
        int dwLogonProvider, ref IntPtr phToken);

    /// <summary>
    /// The ImpersonationLevel argument takes SECURITY_IMPERSONATION_LEVEL values; the caller passes
    /// 2, which is SecurityImpersonation.
    /// </summary>
    [DllImport("advapi32.dll", CharSet=CharSet.Auto, SetLastError=true)]
    public static extern int DuplicateToken(IntPtr ExistingTokenHandle, 
        int ImpersonationLevel, ref IntPtr DuplicateTokenHandle);

    [DllImport("advapi32.dll", CharSet=CharSet.Auto, SetLastError=true)]
    public static extern int RevertToSelf();

    [DllImport("kernel32.dll", CharSet=CharSet.Auto, SetLastError=true)]
    public static extern int CloseHandle(IntPtr handle);

    /// <summary>
    /// Instance field, so every call to IAM_AuthenticateUser on the same MMP object shares this
    /// context.
    /// </summary>
    System.Security.Principal.WindowsImpersonationContext impersonationContext;
   


  /// <summary>
  /// Returns the string form of true on success, or the bad-credentials HTML page on failure. A
  /// name containing a backslash is checked as a Windows account; any other name is treated as a
  /// dotted directory name.
  /// </summary>
  public string IAM_AuthenticateUser(string UserName,string Password,string DeviceID)
   {
   string  result;
   // InStr is 1-based and returns 0 when the text is absent, so a nonzero result means a backslash
   // is present.
   if (Strings.InStr(UserName,@"\",CompareMethod.Binary)!=0)
    {
    // For "CORP\jdoe", element 0 ("CORP") is the domain and element 1 ("jdoe") is the user; any
    // later segments are not used.
    string[] arrDomain=Strings.Split(UserName,@"\",-1,CompareMethod.Binary);    
    IntPtr tokenHandle=IntPtr.Zero;
    IntPtr duplicateTokenHandle = IntPtr.Zero;
    bool bResult=false;    
    // Reverting first drops any impersonation already on the thread, so the logon call runs as the
    // process identity.
    if (RevertToSelf()!=0)
    {       
      if (LogonUserA( ref arrDomain[1],ref arrDomain[0],ref Password,(int)LOGON32_LOGON_NETWORK,
        (int)LOGON32_PROVIDER_DEFAULT,ref tokenHandle)!=0)
       {
        // The logon token is duplicated at impersonation level so that WindowsIdentity can
        // impersonate with it.
        if (DuplicateToken(tokenHandle,2,ref duplicateTokenHandle)!=0)
        {
        WindowsIdentity tempWindowsIdentity = new WindowsIdentity(duplicateTokenHandle);
        impersonationContext = tempWindowsIdentity.Impersonate();
        tempWindowsIdentity.Dispose();
        // Success is recorded only once impersonation has actually taken effect, not just when the
        // logon call succeeds.
        if (impersonationContext !=null)
          {
          bResult=true;  
          }           
         }
         }
    }
     // Both handles are closed on every path that reaches here, whether the logon succeeded or
     // not; the impersonation context does not depend on them once it exists.
     if (!duplicateTokenHandle.Equals(IntPtr.Zero))
     {
    CloseHandle(duplicateTokenHandle);
    }
     if (!tokenHandle.Equals(IntPtr.Zero))
     {
     CloseHandle(tokenHandle);
     }
    if (bResult)
     {
      try
       {
       // Impersonation is undone at once, so the thread does not stay running as the checked user;
       // any error here is swallowed.
       impersonationContext.Undo();
       impersonationContext.Dispose();
       }
      catch (Exception) { }
      iAdminLog.WriteLogEntry("AUDIT","IAM Authentication","User: " + UserName + ", logged-on successfully.");
       return StringType.FromBoolean(true);    
     } 
     else
     {          
      // Undo is attempted here as well; any exception it throws is caught and ignored, and the
      // error page is still returned.
      try
      {
      impersonationContext.Undo();
      }
     catch (Exception) { }

      iAdminLog.WriteLogEntry("AUDIT","IAM Authentication","User: " + UserName + ", Unknown username or bad password");
      return StringType.FromObject(IAM_Error_BadUserPass());       
     }    
    }
   else
   {
   // Dotted names are read as user, then the middle containers, then the server last.
   string[] arrDomain;
   string serverName="";
   string domainName="";
   string userName="";
   int i;
   int uboundDomain;    
   
   XmlDocument xmlDoc=new XmlDocument();
   xmlDoc.Load(Application.StartupPath+ @"\MMP\NetWareServer\NetWareServer.xml");
   // Worked example: "jdoe.sales.acme.SRV1" gives userName "jdoe", domainName "sales.acme." and
   // serverName "SRV1". A single part sets only userName, and two parts leave domainName empty.
   arrDomain=Strings.Split(UserName,@".",-1,CompareMethod.Binary);
   i=0;
   uboundDomain=Information.UBound(arrDomain);
   for (i=0;i<=uboundDomain;i++) 
    { 
     if (i==0)
     {
        userName=arrDomain[0];       
     }
     else if (i==uboundDomain)
     {
        serverName=arrDomain[uboundDomain];        
     }
     else
     {
        domainName=domainName + arrDomain[i] + ".";        
     }    
    }
 try
  {
  // Dots become backslashes, so "sales.acme." becomes "sales\acme\". With the user appended, the
  // login path for the example is NDS:\\SRV1\sales\acme\jdoe.
  domainName=Strings.Replace(domainName,".","\\",1,-1,CompareMethod.Binary);
  NWDirAuthClass nwUser=new NWDirAuthClass();
  nwUser.Login("NDS:\\\\" + serverName + @"\" + domainName + userName,Password);                
  result=StringType.FromBoolean(true);
  }
  catch (Exception) 
    { 
    iAdminLog.WriteLogEntry("AUDIT","IAM NW Authentication","User: " + UserName + ", Unknown username or bad password");
    result=StringType.FromObject(IAM_Error_BadUserPass());         
    }
   }
  return result;    
  }
 


/// <summary>
/// Builds one string per device, in the form "device~server~mmp1~mmp2". Devices are joined with
/// "@", for example "D1~S1~A~B@D2~S2~C".
/// </summary>
public object IAM_List(string UserLoggedOn)
 {   
 object result;
 string list;
 list="";   
 XmlDocument xmlDoc=new XmlDocument();
 xmlDoc.Load(Application.StartupPath+ @"\ServerConfig.xml");
 XmlNode xNodeList;
    XmlNode xNodeMMPs;
    foreach (XmlNode xNodeUser in xmlDoc.SelectNodes("//User"))
    {

        // User child 3 holds the login name, compared without regard to case; child 4 holds that
        // user's device names. If a login name appears more than once, each match adds its
        // devices.
        if (StringType.StrCmp(Strings.LCase(xNodeUser.ChildNodes[3].InnerText), Strings.LCase(UserLoggedOn), false) == 0)
        {

            xNodeList = xNodeUser.ChildNodes.Item(4); //Device

            foreach (XmlNode xNodeServerDevice in xNodeList)
            {
            
             list=list + xNodeServerDevice.InnerText + "~";
             // IAM_GetServer returns null when no device matches; concatenating null adds nothing,
             // so that part of the entry is left empty.
             list=list + IAM_GetServer(xNodeServerDevice.InnerText) + "~";
             
                foreach (XmlNode xNodeDevice in xmlDoc.SelectNodes("//Device"))
                {

                    // This device-name match is case-sensitive, unlike the user match above. Each
                    // Device with a matching name adds its MMP entries.
                    if (StringType.StrCmp(xNodeDevice.ChildNodes[0].InnerText, xNodeServerDevice.InnerText, false) == 0)
                    {

                        xNodeMMPs = xNodeDevice.ChildNodes[2]; //MMPs
                        foreach (XmlNode xNodeMMP in xNodeMMPs)
                        {
                            list = list + xNodeMMP.InnerText + "~"; //MMPs
                        }
                    }
                }

             // The trailing "~" is replaced by "@", which separates this device from the next one.
             list=Strings.Mid(list,1,Strings.Len(list)-1) + "@";    
            }


        }
    }
try
 {     
  // Strips the final "@". If no devices were found, the list is empty and Mid is given length -1,
  // which throws; the catch turns that into an empty result.
  result=Strings.Mid(list,1,Strings.Len(list) - 1);
  }
 catch (Exception)
  {
   result="";
  }
 return result; 
 }
 /// <summary>
 /// Returns the module's Request output or an error page, or null when no module's DisplayName
 /// matches MMP_Name. Each Module element's text is the path of a module XML file.
 /// </summary>
 public string IAM_MMP_Handler(String MMP_Name, String MMP_Action, string MMP_Args, NameValueCollection MMP_Form, string LoggedOnUser)
  {
  string result=default(string);
  int i;          
  string directory=default(string);
  XmlDocument xmlDoc=new XmlDocument();
  XmlDocument xmlDocMMP=new XmlDocument();
  i=0;
  xmlDoc.Load(Application.StartupPath + @"\ServerConfig.xml");
  XmlNode xNodeSrv;
  XmlNodeList xNodeList=xmlDoc.SelectNodes("//Module");
  foreach (XmlNode xNodeModule in xNodeList)
   {
   // One XmlDocument is reused and reloaded for each module file. That file must contain
   // DisplayName, Assembly and Instance elements, or SelectSingleNode returns null and reading
   // InnerText throws.
   xmlDocMMP.Load(xNodeModule.InnerText);
   xNodeSrv=xmlDocMMP.SelectSingleNode("//DisplayName");
   // Module display names are matched with case-sensitive comparison.
   if(StringType.StrCmp(xNodeSrv.InnerText,MMP_Name,false)==0)
    {                        
    xNodeSrv=xmlDocMMP.SelectSingleNode("//Assembly");
    // The assembly path is taken relative to the module file's folder. For "C:\mods\X\mod.xml",
    // the upper bound is 3 and the trimmed bound is 2, which gives "C:\mods\X\" followed by the
    // Assembly text.
    string[] arrString=Strings.Split(xNodeModule.InnerText,@"\",-1,CompareMethod.Binary);
    int uboundTrim=Information.UBound(arrString) - 1;
    for (i=0;i<=uboundTrim;i++)
     {
      directory=directory + arrString[i] + @"\";                    
     }
    directory=directory + xNodeSrv.InnerText;
  // The assembly is loaded and instantiated before the access checks below run.
  Assembly mmpAssembly=Assembly.LoadFrom(directory);

   xNodeSrv=xmlDocMMP.SelectSingleNode("//Instance");
   object mmpInstance=mmpAssembly.CreateInstance(xNodeSrv.InnerText);   
    // The first "|"-separated field of MMP_Args is the server name that all three checks use.
    string[] arrMMPArgs=Strings.Split(MMP_Args,"|",-1,CompareMethod.Binary);

    // The checks run in order: the server must be known, the user must have a device on it, and
    // the module must be enabled for it. The first failure returns its error page.
    if(!IAM_Security_IsValidDevice(arrMMPArgs[0])){
      result=StringType.FromObject(IAM_Error_IsValidDevice(arrMMPArgs[0]));
      break;
    }
    else if(!IAM_Security_IsValidAccess(arrMMPArgs[0],LoggedOnUser))
      {
        result=StringType.FromObject(IAM_Error_IsValidAccess(arrMMPArgs[0],LoggedOnUser));
        break;
      }
      else if(!IAM_Security_IsValidMMP(arrMMPArgs[0],MMP_Name))
       {
         result=StringType.FromObject(IAM_Error_IsValidMMP(arrMMPArgs[0],MMP_Name));
         break;
       }
    
    // Marks all four Request arguments as by-reference, so that values the module changes are
    // written back into requestArgs.
    bool[] copyBack = new Boolean[]{true,true,true,true};
    object[] requestArgs = new Object[] {MMP_Action,MMP_Args,MMP_Form,LoggedOnUser};
    // Calls the module's Request method by name through Visual Basic late binding, so the instance
    // needs no compile-time type.
    object returnValue=NewLateBinding.LateGet(mmpInstance,null,"Request",requestArgs,null,null,copyBack);
    if(copyBack[3])
    {
      LoggedOnUser=StringType.FromObject(requestArgs[3]);
    }
    if(copyBack[2])
    { 
      MMP_Form=(NameValueCollection)requestArgs[2];
    }
    if(copyBack[1])
    {
      MMP_Args=StringType.FromObject(requestArgs[1]);
    }
    if(copyBack[0])
    {
      MMP_Action=StringType.FromObject(requestArgs[0]);
    }
    result=StringType.FromObject(returnValue);
    // Every path through a matching module ends the loop, so at most one module is ever invoked.
    break;
    }
   }
  return result;
  }

  /// <summary>
  /// Returns the Icon text of the first module whose DisplayName matches MMP_Name case-sensitively,
  /// or null when none matches.
  /// </summary>
  public object IAM_MMP_Icon(String MMP_Name)
  {
   object result=default(object);

   XmlDocument xmlDoc=new XmlDocument();
   XmlDocument xmlDocMMP=new XmlDocument(); 
   xmlDoc.Load(Application.StartupPath + @"\ServerConfig.xml");
   XmlNode xNodeSrv;
   XmlNodeList xNodeList=xmlDoc.SelectNodes("//Module");
   foreach (XmlNode xNodeModule in xNodeList)
    {
     xmlDocMMP.Load(xNodeModule.InnerText);
     xNodeSrv=xmlDocMMP.SelectSingleNode("//DisplayName");
     if(StringType.StrCmp(xNodeSrv.InnerText,MMP_Name,false)==0)
      {       
       xNodeSrv=xmlDocMMP.SelectSingleNode("//Icon");
       result=xNodeSrv.InnerText; 
       break;
      }
     }
   xmlDoc=null;
   xNodeList=null;
   return result;
  }

 /// <summary>
 /// Maps a device display name (Device child 0), compared without regard to case, to its server
 /// name (child 1). Returns null when no device matches.
 /// </summary>
 private string IAM_GetServer(string DisplayName)
  {
  string result=default(string);
  XmlDocument xmlDoc=new XmlDocument();
  xmlDoc.Load(Application.StartupPath + @"\ServerConfig.xml");
  XmlNodeList xNodeList=xmlDoc.SelectNodes("//Device");          
  foreach (XmlNode xNodeServer in xNodeList)
   {
   if (StringType.StrCmp(Strings.LCase(xNodeServer.ChildNodes[0].InnerText), Strings.LCase(DisplayName), false)==0)
    {           
     result=xNodeServer.ChildNodes[1].InnerText;             
     break;
    }
   }
  return result;
  }

 /// <summary>
 /// True when some Device's server name (child 1) equals ServerName, ignoring case.
 /// </summary>
 private bool IAM_Security_IsValidDevice(string ServerName)
  {
  bool result=false;
  XmlDocument xmlDoc=new XmlDocument();
  xmlDoc.Load(Application.StartupPath + @"\ServerConfig.xml");
  XmlNodeList xNodeList=xmlDoc.SelectNodes("//Device");          
  foreach (XmlNode xNodeDevice in xNodeList)
   {
   if (StringType.StrCmp(Strings.LCase(xNodeDevice.ChildNodes[1].InnerText),Strings.LCase(ServerName),false)==0)
    {           
     result=true;             
     break;
    }
   }
  return result;
  }

 /// <summary>
 /// Resolves each of the user's device names to a server through IAM_GetServer, which reloads the
 /// config for every device, and compares that server with ServerName.
 /// </summary>
 private bool IAM_Security_IsValidAccess(string ServerName, string UserName)
  {
   XmlDocument xmlDoc=new XmlDocument();
   xmlDoc.Load(Application.StartupPath + @"\ServerConfig.xml");
   XmlNodeList xNodeList=xmlDoc.SelectNodes("//User"); 
   foreach (XmlNode xNodeUser in xNodeList)

   {
    // If more than one User entry matches, all of their device lists are searched until one
    // matches.
    if (StringType.StrCmp(Strings.LCase(xNodeUser.ChildNodes[3].InnerText),Strings.LCase(UserName),false)==0)
     {
      foreach (XmlNode xNodeServer in xNodeUser.ChildNodes.Item(4))
      {
        if(StringType.StrCmp(Strings.LCase(IAM_GetServer(xNodeServer.InnerText)),Strings.LCase(ServerName),false)==0)
         {
         return true;
         }
     }
   }
   }
  return false;
  }
 
 /// <summary>
 /// Looks up the Device whose server name matches, then checks its MMP list (child 2), with both
 /// comparisons ignoring case. Matching servers are checked in turn until one lists the module.
 /// </summary>
 private bool IAM_Security_IsValidMMP(string ServerName, string MMP)
 {
   XmlDocument xmlDoc=new XmlDocument();
   xmlDoc.Load(Application.StartupPath + @"\ServerConfig.xml");
   XmlNodeList xNodeList=xmlDoc.SelectNodes("//Device");
   foreach (XmlNode xNodeServer in xNodeList)

   {
    if (StringType.StrCmp(Strings.LCase(xNodeServer.ChildNodes[1].InnerText),Strings.LCase(ServerName),false)==0)
     {
      foreach (XmlNode xNodeMMP in xNodeServer.ChildNodes.Item(2))
      {
       if (StringType.StrCmp(Strings.LCase(xNodeMMP.InnerText),Strings.LCase(MMP),false)==0)
        {
        return true;
        }
       }
      }
     }
   return false;
}
/// <summary>
/// Fixed error page with a "Try Again" link back to the site root. It contains no user input, so
/// nothing needs encoding.
/// </summary>
private object IAM_Error_BadUserPass()
{
 return "<html><body topmargin=\'0\' leftmargin=\'0\' rightmargin=\'0\' bottommargin=\'0\' style=\'font-family: Arial\'><table border=\'0\' width=\'197\' id=\'table1\' height=\'135\'><tr><td height=\'23\' width=\'191\' colspan=\'2\'><p align=\'left\'><font size=\'1\'><img border=\'0\' src=\'iAdminLogoSm.gif\' width=\'116\' height=\'17\' align=\'right\'></font></td></tr><tr><td width=\'191\' height=\'20\' colspan=\'2\'><font size=\'2\'><b>Error</b></font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td><td width=\'172\' height=\'20\'><font size=\'2\'>Bad user name or</font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td><td width=\'172\' height=\'20\'><font size=\'2\'>password.</font></td></tr><tr><td width=\'15\' align=\'right\'>&nbsp;</td><td width=\'172\'><p align=\'center\'><font size=\'2\'><a href=\'./\'>Try Again</a></font></td></tr><tr><td height=\'18\' width=\'15\'><font size=\'2\'>&nbsp;</font></td><td height=\'18\' width=\'172\' valign=\'bottom\'><p align=\'right\'><i><font size=\'1\'>&nbsp; </font></i></td></tr></table></html>";
}
private object IAM_Error_IsValidDevice(string ServerName)
{
 // HTML-encodes the server name, so text taken from the request is shown as literal text in the
 // page.
 ServerName=System.Net.WebUtility.HtmlEncode(ServerName);
 return "<html><body topmargin=\'0\' leftmargin=\'0\' rightmargin=\'0\' bottommargin=\'0\' style=\'font-family: Arial\'><table border=\'0\' width=\'197\' id=\'table1\' height=\'135\'><tr><td height=\'23\' width=\'191\' colspan=\'2\'><p align=\'left\'><font size=\'1\'><img border=\'0\' src=\'iAdminLogoSm.gif\' width=\'116\' height=\'17\' align=\'right\'></font></td></tr><tr><td width=\'191\' height=\'20\' colspan=\'2\'><font size=\'2\'><b>Error</b></font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td><td width=\'172\' height=\'40\' rowspan=\'2\'><font size=\'2\'>The server: " + ServerName + " is not managed by iAdmin Mobile.</font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td></tr><tr><td width=\'15\' align=\'right\'>&nbsp;</td><td width=\'172\'><p align=\'center\'><font size=\'2\'><a href=\'./\'>Try Again</a></font></td></tr><tr><td height=\'18\' width=\'15\'><font size=\'2\'>&nbsp;</font></td><td height=\'18\' width=\'172\' valign=\'bottom\'><p align=\'right\'><i><font size=\'1\'>&nbsp; </font></i></td></tr></table></html>";
}
private object IAM_Error_IsValidAccess(string ServerName, string UserName)
{
 // Both values are HTML-encoded before they are placed in the message.
 ServerName=System.Net.WebUtility.HtmlEncode(ServerName);
 UserName=System.Net.WebUtility.HtmlEncode(UserName);
 return "<html><body topmargin=\'0\' leftmargin=\'0\' rightmargin=\'0\' bottommargin=\'0\' style=\'font-family: Arial\'><table border=\'0\' width=\'197\' id=\'table1\' height=\'135\'><tr><td height=\'23\' width=\'191\' colspan=\'2\'><p align=\'left\'><font size=\'1\'><img border=\'0\' src=\'iAdminLogoSm.gif\' width=\'116\' height=\'17\' align=\'right\'></font></td></tr><tr><td width=\'191\' height=\'20\' colspan=\'2\'><font size=\'2\'><b>Error</b></font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td><td width=\'172\' height=\'40\' rowspan=\'2\'><font size=\'2\'>The user: " + UserName + " does not have access to " + ServerName + ".</font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td></tr><tr><td width=\'15\' align=\'right\'>&nbsp;</td><td width=\'172\'><p align=\'center\'><font size=\'2\'><a href=\'./\'>Try Again</a></font></td></tr><tr><td height=\'18\' width=\'15\'><font size=\'2\'>&nbsp;</font></td><td height=\'18\' width=\'172\' valign=\'bottom\'><p align=\'right\'><i><font size=\'1\'>&nbsp; </font></i></td></tr></table></html>";
}
/// <summary>
/// Both names are encoded inline while the message string is built.
/// </summary>
private object IAM_Error_IsValidMMP(string ServerName, string MMP_Name)
{return "<html><body topmargin=\'0\' leftmargin=\'0\' rightmargin=\'0\' bottommargin=\'0\' style=\'font-family: Arial\'><table border=\'0\' width=\'197\' id=\'table1\' height=\'135\'><tr><td height=\'23\' width=\'191\' colspan=\'2\'><p align=\'left\'><font size=\'1\'><img border=\'0\' src=\'iAdminLogoSm.gif\' width=\'116\' height=\'17\' align=\'right\'></font></td></tr><tr><td width=\'191\' height=\'20\' colspan=\'2\'><font size=\'2\'><b>Error</b></font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td><td width=\'172\' height=\'40\' rowspan=\'2\'><font size=\'2\'>The MMP: " + System.Net.WebUtility.HtmlEncode(MMP_Name) + " is not enabled for the server " + System.Net.WebUtility.HtmlEncode(ServerName) + ".</font></td></tr><tr><td width=\'15\' height=\'20\' align=\'right\'>&nbsp;</td></tr><tr><td width=\'15\' align=\'right\'>&nbsp;</td><td width=\'172\'><p align=\'center\'><font size=\'2\'><a href=\'./\'>Try Again</a></font></td></tr><tr><td height=\'18\' width=\'15\'><font size=\'2\'>&nbsp;</font></td><td height=\'18\' width=\'172\' valign=\'bottom\'><p align=\'right\'><i><font size=\'1\'>&nbsp; </font></i></td></tr></table></html>";
}
}
}
