/*
 * Declares a COM-imported class. The runtime creates the registered COM object with this Guid and
 * forwards each extern method to it, passing .NET strings as BSTRs. ComSourceInterfaces links the
 * class to its event interface so .NET code can subscribe to its events. The GetEntry methods
 * return entry objects as COM interface pointers.
 */
namespace ChilkatZip2Lib
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;

	/// <summary>
	/// The ChilkatRarClass.
	/// </summary>
	[ComImport()]
	[Guid("5955EBE4-CEAD-4534-BA35-B098A8D00F13")]
	[ComSourceInterfaces("ChilkatZip2Lib._IChilkatRarEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class ChilkatRarClass : IChilkatRar, ChilkatRar, _IChilkatRarEvents_Event
	{
		/// <summary>
		/// There is no managed body here: InternalCall routes the call to the COM object, and
		/// DispId 1 is the id that late-bound IDispatch callers use for it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern int Unrar([In, MarshalAs(UnmanagedType.BStr)] string dirPath);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern int FastOpen([In, MarshalAs(UnmanagedType.BStr)] string filename);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern int Open([In, MarshalAs(UnmanagedType.BStr)] string filename);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern int Close();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(9)]
		public virtual extern int SaveLastError([In, MarshalAs(UnmanagedType.BStr)] string filename);

		/// <summary>
		/// The returned interface pointer is wrapped in a runtime callable wrapper typed as
		/// ChilkatRarEntry.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ChilkatRarEntry GetEntryByName([In, MarshalAs(UnmanagedType.BStr)] string filename);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(11)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ChilkatRarEntry GetEntryByIndex([In] int index);
	}
}
