using System;
using System.Runtime.InteropServices;

namespace ChilkatZip2Lib
{
	/// <summary>
	/// The zip entry's interface, with the members of ChilkatZipEntry2Class. No file here gives
	/// its IID: this Guid is a placeholder, not the component's.
	/// </summary>
	[Guid("A7994315-A665-490A-970F-9E7AC6EDA460")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface IChilkatZipEntry2
	{
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object Inflate();
		[DispId(9)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string InflateToString([In] int addCR);
		[DispId(16)]
		void ReplaceData([In] [MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(17)]
		void AppendData([In] [MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(18)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object Copy();
		[DispId(19)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string CopyToBase64();
		[DispId(21)]
		int Extract([In] [MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(22)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string CopyToHex();
		[DispId(23)]
		int ExtractInto([In] [MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(24)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string InflateToString2();
		[DispId(25)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string InflateToString3([In] [MarshalAs(UnmanagedType.BStr)] string srcCharset);
		[DispId(26)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ChilkatZipEntry2 NextEntry();
		[DispId(27)]
		void SaveLastError([In] [MarshalAs(UnmanagedType.BStr)] string filename);
	}

	/// <summary>
	/// The coclass interfaces: each takes its default interface's IID and is created as its class.
	/// </summary>
	[ComImport]
	[Guid("A7994315-A665-490A-970F-9E7AC6EDA460")]
	[CoClass(typeof(ChilkatZipEntry2Class))]
	public interface ChilkatZipEntry2 : IChilkatZipEntry2
	{
	}

	[ComImport]
	[Guid("3B01B33B-E05B-4213-B727-757C59C9A8EF")]
	[CoClass(typeof(ChilkatRarClass))]
	public interface ChilkatRar : IChilkatRar, _IChilkatRarEvents_Event
	{
	}

	[ComImport]
	[Guid("A5E07321-67E6-4710-8666-6352BEDBF4BC")]
	[CoClass(typeof(ChilkatRarEntryClass))]
	public interface ChilkatRarEntry : IChilkatRarEntry, _IChilkatRarEntryEvents_Event
	{
	}

	/// <summary>
	/// The rar events: the component raises none, so the interfaces are empty, as their sink
	/// helpers and providers are.
	/// </summary>
	[ComImport]
	[Guid("340D9546-3367-473E-88B8-1EDAD9CF743D")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IChilkatRarEvents
	{
	}

	[ComEventInterface(typeof(_IChilkatRarEvents), typeof(_IChilkatRarEvents_EventProvider))]
	[ComVisible(false)]
	public interface _IChilkatRarEvents_Event
	{
	}

	[ComImport]
	[Guid("80CE1FCE-82B5-40C3-824D-993418C74CFC")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IChilkatRarEntryEvents
	{
	}

	[ComEventInterface(typeof(_IChilkatRarEntryEvents), typeof(_IChilkatRarEntryEvents_EventProvider))]
	[ComVisible(false)]
	public interface _IChilkatRarEntryEvents_Event
	{
	}
}
