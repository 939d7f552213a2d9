/*
 * Declares the COM-imported entry class, which implements the ChilkatRarEntry interface returned
 * by the archive class's GetEntry methods. Its extern methods have no managed body and are
 * dispatched to the COM object, with strings passed as BSTRs and DispIds used for late-bound
 * calls.
 */
namespace ChilkatZip2Lib
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;

	/// <summary>
	/// The ChilkatRarEntryClass.
	/// </summary>
	[ComImport()]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("ChilkatZip2Lib._IChilkatRarEntryEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("CFA4C304-1BB4-412E-9880-64CF6E6229E9")]
	public class ChilkatRarEntryClass : IChilkatRarEntry, ChilkatRarEntry, _IChilkatRarEntryEvents_Event
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(8)]
		public virtual extern int Unrar([In, MarshalAs(UnmanagedType.BStr)] string dirPath);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(12)]
		public virtual extern int SaveLastError([In, MarshalAs(UnmanagedType.BStr)] string filename);
	}
}
