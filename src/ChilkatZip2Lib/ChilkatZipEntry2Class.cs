/*
 * Exposes a natively implemented zip entry to .NET through COM interop. Every method is extern, so
 * each call goes straight to the COM object, and arguments and results are converted as their
 * MarshalAs attributes state. NextEntry returns the next entry as another COM object.
 */
using System;
using System.Runtime.InteropServices;

namespace ChilkatZip2Lib
{
	/// <summary>
	/// ClassInterfaceType.None means the runtime generates no class interface. ComImport means that
	/// creating this class with new activates the COM class whose CLSID is the Guid below.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("18BBDF4D-611D-41CE-A7E7-B2DD23C250D1")]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class ChilkatZipEntry2Class : IChilkatZipEntry2, ChilkatZipEntry2
	{
		/// <summary>
		/// UnmanagedType.Struct marshals object as a VARIANT, so the caller receives whatever type
		/// the VARIANT holds.
		/// </summary>
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object Inflate();
		[DispId(9)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string InflateToString([In] int addCR);
		[DispId(16)]
		public virtual extern void ReplaceData([In] [MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(17)]
		public virtual extern void AppendData([In] [MarshalAs(UnmanagedType.Struct)] object data);
		[DispId(18)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object Copy();
		[DispId(19)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string CopyToBase64();
		[DispId(21)]
		public virtual extern int Extract([In] [MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(22)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string CopyToHex();
		[DispId(23)]
		public virtual extern int ExtractInto([In] [MarshalAs(UnmanagedType.BStr)] string dirPath);
		[DispId(24)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string InflateToString2();
		[DispId(25)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string InflateToString3([In] [MarshalAs(UnmanagedType.BStr)] string srcCharset);
		[DispId(26)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ChilkatZipEntry2 NextEntry();
		[DispId(27)]
		public virtual extern void SaveLastError([In] [MarshalAs(UnmanagedType.BStr)] string filename);
	}
}
