/*
 * Holds a COM connection-point container for RAR events; Init looks up the connection point for
 * one fixed interface GUID, stores it, and creates an empty list to hold sink helpers.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
namespace ChilkatZip2Lib
{
	internal  sealed class _IChilkatRarEvents_EventProvider : _IChilkatRarEvents_Event, System.IDisposable
	{
		private IConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;
		private void Init()
		{
			IConnectionPoint pCP = null;
			Guid riid = new 
				Guid(new byte[] {0x46, 0x95, 0x0D, 0x34, 0x67, 0x33, 0x3E, 0x47, 0x88, 0xB8, 0x1E, 0xDA, 0xD9, 0xCF, 0x74, 0x3D});
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pCP);
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		public _IChilkatRarEvents_EventProvider(System.Object container)
		{
			// An object that does not implement IConnectionPointContainer makes this cast throw;
			// Init dereferences this field, so construction must come first.
			m_ConnectionPointContainer  = (IConnectionPointContainer) container;
		}
		
		public void Dispose()
		{
			GC.SuppressFinalize(this);
		}
	}
	
	
}
