using System;
using System.Runtime.InteropServices;

namespace AdminLibCtl
{
	/// <summary>
	/// The admin control's event interface, whose IID its provider asks the connection point for.
	/// The control raises no events.
	/// </summary>
	[ComImport]
	[Guid("009541A2-3B81-101C-92F3-040224009C02")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DImgAdminEvents
	{
	}

	[ComEventInterface(typeof(_DImgAdminEvents), typeof(_DImgAdminEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _DImgAdminEvents_Event
	{
	}

	/// <summary>
	/// The coclass interface: its default interface's IID, created as ImgAdminClass.
	/// </summary>
	[ComImport]
	[Guid("009541A1-3B81-101C-92F3-040224009C02")]
	[CoClass(typeof(ImgAdminClass))]
	public interface ImgAdmin : _DImgAdmin, _DImgAdminEvents_Event
	{
	}
}
