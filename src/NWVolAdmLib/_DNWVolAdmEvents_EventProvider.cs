/*
 * Sets up event plumbing for the control. The provider is built from an object that must implement
 * UCOMIConnectionPointContainer, and Init looks up one connection point by a fixed interface id
 * and starts an empty list of sink helpers. Each sink helper holds a cookie that starts at zero.
 */
namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _DNWVolAdmEvents_SinkHelper : _DNWVolAdmEvents
	{
		/// <summary>
		/// Cookie for this sink's connection, zero until it is set.
		/// </summary>
		public int m_dwCookie;

		internal _DNWVolAdmEvents_SinkHelper() 
		{
			m_dwCookie = 0;
		}

	}
	internal sealed partial class _DNWVolAdmEvents_EventProvider : 
		_DNWVolAdmEvents_Event, System.IDisposable
	{
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		private System.Collections.ArrayList m_aEventSinkHelpers;
		private UCOMIConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Init must run before the connection point or the helper list is used, because the
		/// constructor only stores the container.
		/// </summary>
		private void Init()
		{
			UCOMIConnectionPoint tmp_connectionPoint = null;
			System.Guid tmp_uuid = new System.Guid(
				new byte[] { 
						   0xac, 0xfd, 0xe2, 0xeb, 
						   0x8f, 0x6c, 
						   0xd1, 0x11, 
						   0xa1, 0x49, 
						   0x0, 0x40, 0x1c, 0x60, 0x47, 0xe4} );
			// The connection point comes back through an out argument and is stored in the field
			// only after the call returns.
			m_ConnectionPointContainer.FindConnectionPoint(
				ref tmp_uuid, out tmp_connectionPoint);
			m_ConnectionPoint = tmp_connectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		public _DNWVolAdmEvents_EventProvider(object pUnk)
		{
			// The cast throws InvalidCastException when pUnk does not implement
			// UCOMIConnectionPointContainer.
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer)pUnk;
		}
		public void Dispose()
		{
			typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
			System.GC.SuppressFinalize(this);
		}
	}
}
