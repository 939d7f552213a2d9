/*
 * Wraps an object as a COM connection-point container; Init asks it for the connection point of
 * one fixed interface GUID, keeps that point, and starts an empty list for sink helpers.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
namespace ChilkatZip2Lib
{
	internal  sealed class _IChilkatRarEntryEvents_EventProvider : _IChilkatRarEntryEvents_Event, System.IDisposable
	{
		private IConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;
		private void Init()
		{
			IConnectionPoint pCP = null;
			Guid riid = new 
				Guid(new byte[] {0xCE, 0x1F, 0xCE, 0x80, 0xB5, 0x82, 0xC3, 0x40, 0x82, 0x4D, 0x99, 0x34, 0x18, 0xC7, 0x4C, 0xFC});
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pCP);
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		public _IChilkatRarEntryEvents_EventProvider(System.Object container)
		{
			// The cast throws InvalidCastException when container lacks IConnectionPointContainer,
			// and Init needs this field set before it runs.
			m_ConnectionPointContainer  = (IConnectionPointContainer) container;
		}
		
		public void Dispose()
		{
			GC.SuppressFinalize(this);
		}
	}
	
}
