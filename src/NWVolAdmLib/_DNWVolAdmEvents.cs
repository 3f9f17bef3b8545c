namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// The control's event interface; its IID is the one _DNWVolAdmEvents_EventProvider.Init looks up.
	/// </summary>
	[ComImport, Guid("EBE2FDAC-6C8F-11D1-A149-00401C6047E4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	public interface _DNWVolAdmEvents
	{
	}

	[ComEventInterface(typeof(_DNWVolAdmEvents), typeof(_DNWVolAdmEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden)]
	public interface _DNWVolAdmEvents_Event
	{
	}
}
