/*
 * Declares the dual COM interface of the RAR component, which can be called through its vtable or
 * through IDispatch. Single entries are returned by name or by index as entry objects.
 */
using System;
using System.Runtime.InteropServices;

namespace ChilkatZip2Lib
{
	[Guid("3B01B33B-E05B-4213-B727-757C59C9A8EF")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface IChilkatRar
	{
		/// <summary>
		/// The declaration order sets the vtable slots, so do not reorder these members.
		/// </summary>
		[DispId(1)]
		int Unrar([In] [MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(2)]
		int FastOpen([In] [MarshalAs(UnmanagedType.BStr)] string filename);
		[DispId(3)]
		int Open([In] [MarshalAs(UnmanagedType.BStr)] string filename);
		[DispId(4)]
		int Close();
		[DispId(9)]
		int SaveLastError([In] [MarshalAs(UnmanagedType.BStr)] string filename);
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ChilkatRarEntry GetEntryByName([In] [MarshalAs(UnmanagedType.BStr)] string filename);
		[DispId(11)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ChilkatRarEntry GetEntryByIndex([In] int index);
	}
}
