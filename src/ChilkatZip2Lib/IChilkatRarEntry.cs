/*
 * Declares the dual COM interface for a single RAR entry. Its member order sets the vtable slots,
 * and the DispIds are used for late-bound calls.
 */
using System;
using System.Runtime.InteropServices;

namespace ChilkatZip2Lib
{
	[Guid("A5E07321-67E6-4710-8666-6352BEDBF4BC")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface IChilkatRarEntry
	{
		[DispId(8)]
		int Unrar([In] [MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(12)]
		int SaveLastError([In] [MarshalAs(UnmanagedType.BStr)] string filename);
	}
}
