/*
 * Lists the bindery object types that the trustee methods accept, each with a fixed numeric value
 * that crosses COM unchanged.
 */
namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// The Guid gives the enum its type-library identity.
	/// </summary>
	[Guid("F8A7A660-0DFD-11D3-A9E2-C15C29BCDA4D")]
	public enum NWBinderyObjectType
	{
		// Fields
		vaAdministration = 0xb00,
		vaAdvArchiveServer = 0x2e00,
		vaAdvPrintServer = 0x4700,
		vaArchiveQueue = 0x800,
		vaArchiveServer = 0x900,
		vaBtrieveDatabase = 0x5000,
		vaFileServer = 0x400,
		vaGateWay = 0x600,
		vaGroup = 0x200,
		vaJobQueue = 0xa00,
		vaJobServer = 0x500,
		vaNasSnaGateway = 0x2100,
        vaPrintQueueUser = 0x5300,
		vaPrintQueue = 0x300,
		vaPrintServer = 0x700,
		vaRemoteBridgeServer = 0x2600,
		vaTCPIPGateway = 0x2700,
		vaTimeSyncServer = 0x2d00,
		vaTreeName = 0x7802,
		/// <summary>
		/// As zero, this is the value a default or omitted NWBinderyObjectType takes.
		/// </summary>
		vaUnknown = 0,
		vaUser = 0x100
	}
}
