/*
 * Declares the managed view of a creatable COM control. Its methods have no managed bodies: the
 * runtime forwards each call by DispId to the control, turning strings into BSTRs, optional
 * objects into VARIANTs and enums into their numbers. A dispatch interface repeats the same
 * DispIds, and several enums give names to the numbers that cross the boundary. For events, a
 * provider takes the control as an IConnectionPointContainer in its constructor, finds one
 * connection point in Init and keeps a list of sink helpers, each holding a connection cookie.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace AdminLibCtl
{
	/// <summary>
	/// The class is a control that can be created. The event-interface name in
	/// ComSourceInterfaces must match _DImgAdminEvents exactly, and the list ends in a double null.
	/// </summary>
	[ComImport]
	[Guid("009541A0-3B81-101C-92F3-040224009C02")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("AdminLibCtl._DImgAdminEvents\0\0")]
	public class ImgAdminClass : _DImgAdmin, ImgAdmin, _DImgAdminEvents_Event
	{
		/// <summary>
		/// The three strings are sent as BSTRs, and a null string goes as a null BSTR. The returned
		/// BSTR is turned back into a managed string.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(101)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetUniqueName([MarshalAs(UnmanagedType.BStr)] string Path, [MarshalAs(UnmanagedType.BStr)] string Template, [MarshalAs(UnmanagedType.BStr)] string Extension);

		/// <summary>
		/// Each DispId here must equal the one on the matching _DImgAdmin member, because the
		/// control looks up the operation by that number.
		/// </summary>
		[DispId(102)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void CreateDirectory([MarshalAs(UnmanagedType.BStr)] string lpszPath);

		[DispId(103)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Delete([MarshalAs(UnmanagedType.BStr)] string Object);

		/// <summary>
		/// hParentWnd is an object rather than a handle type so it can be left out. An omitted
		/// argument is sent as Type.Missing, which reaches the control as a VARIANT marked
		/// "parameter not found".
		/// </summary>
		[DispId(104)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ShowPrintDialog([Optional] [MarshalAs(UnmanagedType.Struct)] object hParentWnd);

		/// <summary>
		/// CompressionType and CompressionInfo are typed object, not CompTypeValue and int, so
		/// callers may leave them out. A value that is given is packed into a VARIANT of its own
		/// type before the call.
		/// </summary>
		[DispId(105)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Append([MarshalAs(UnmanagedType.BStr)] string Source, int SourcePage, int NumPages, [Optional] [MarshalAs(UnmanagedType.Struct)] object CompressionType, [Optional] [MarshalAs(UnmanagedType.Struct)] object CompressionInfo);

		/// <summary>
		/// FHidden: the method is hidden from type-library browsers but can
		/// still be called.
		/// </summary>
		[DispId(106)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern CompTypeValue GetSysCompressionType(short ImageType);

		/// <summary>
		/// Unlike DispId 106, which returns a CompTypeValue, this returns a plain int. ImageType is
		/// a 16-bit short, so values outside -32768..32767 cannot be passed.
		/// </summary>
		[DispId(107)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int GetSysCompressionInfo(short ImageType);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(108)]
		public virtual extern FileTypeValue GetSysFileType(short ImageType);

		/// <summary>
		/// StartPage and NumPages are sent as 32-bit ints with no managed range check. Any
		/// validation happens inside the control.
		/// </summary>
		[DispId(109)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void DeletePages(int StartPage, int NumPages);

		/// <summary>
		/// Insert and Replace take the same arguments and differ only by DispId, 110 against 111.
		/// Swapping the attributes would silently run the other operation.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(110)]
		public virtual extern void Insert([MarshalAs(UnmanagedType.BStr)] string Source, int SourcePage, int DestinationPage, int NumPages, [MarshalAs(UnmanagedType.Struct), Optional] object CompressionType, [Optional] [MarshalAs(UnmanagedType.Struct)] object CompressionInfo);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(111)]
		public virtual extern void Replace([MarshalAs(UnmanagedType.BStr)] string Source, int SourcePage, int DestinationPage, int NumPages, [MarshalAs(UnmanagedType.Struct), Optional] object CompressionType, [Optional] [MarshalAs(UnmanagedType.Struct)] object CompressionInfo);

		/// <summary>
		/// All four arguments are required here, unlike the optional VARIANTs elsewhere. Each enum
		/// is sent as its underlying number, for example PageTypeRGB24 as 6.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(112)]
		public virtual extern void SetSystemFileAttributes(PageTypeValue PageType, FileTypeValue FileType, CompTypeValue CompressionType, int CompressionInfo);

		/// <summary>
		/// DialogOption goes across as 0 for OpenDlg or 1 for SaveDlg.
		/// </summary>
		[DispId(113)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ShowFileDialog(DlgOptionValue DialogOption, [Optional] [MarshalAs(UnmanagedType.Struct)] object hParentWnd);

		/// <summary>
		/// sOption is sent as its VerifyValue number, 0 to 3. The control's answer comes back as a
		/// managed bool.
		/// </summary>
		[DispId(114)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool VerifyImage(VerifyValue sOption);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[DispId(115)]
		public virtual extern string GetVersion();

		/// <summary>
		/// The two optional flags are VARIANTs, so either can be omitted independently while
		/// OriginalFile is always required.
		/// </summary>
		[DispId(120)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int ShowFileProperties([MarshalAs(UnmanagedType.BStr)] string OriginalFile, [Optional] [MarshalAs(UnmanagedType.Struct)] object bShowImageTabForOriginalFile, [Optional] [MarshalAs(UnmanagedType.Struct)] object bIsReadOnly);

		[DispId(121)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void SetFileProperties();

		/// <summary>
		/// -552 is the standard dispatch ID that COM controls use for their About box, so it must
		/// stay negative and unchanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(-552)]
		public virtual extern void AboutBox();
	}
	/// <summary>
	/// Members without an explicit value count up from 0, so CompTypeUnk is 0 and CompTypeJPEG is
	/// 6. Because these numbers cross into the control, reordering or inserting members would
	/// change what every later name means.
	/// </summary>
	public enum CompTypeValue
	{
		CompTypeUnk,
		CompTypeNone,
		CompTypeGroup3,
		CompTypeGroup3Huff,
		CompTypePacked,
		CompTypeGroup4,
		CompTypeJPEG,
		/// <summary>
		/// Assigning 8 skips 7, so a 7 coming back from GetSysCompressionType still converts to
		/// this enum without error. It simply matches no named member.
		/// </summary>
		CompTypeGroup32DFax = 8,
		CompTypeLZW = 9
	}
	/// <summary>
	/// OpenDlg is 0 and SaveDlg is 1.
	/// </summary>
	public enum DlgOptionValue
	{
		OpenDlg,
		SaveDlg
	}
	/// <summary>
	/// Values run from 0 for FileTypeUnk up to 9 for FileTypeWIFF.
	/// </summary>
	public enum FileTypeValue
	{
		FileTypeUnk,
		FileTypeTIFF,
		FileTypeAWD,
		FileTypeBMP,
		FileTypePCX,
		FileTypeDCX,
		FileTypeJPEG,
		FileTypeXIF,
		FileTypeGIF,
		FileTypeWIFF
	}
	/// <summary>
	/// Values run from 0 for PageTypeUnk up to 7 for PageTypeBGR24.
	/// </summary>
	public enum PageTypeValue
	{
		PageTypeUnk,
		PageTypeBW,
		PageTypeGray4,
		PageTypeGray8,
		PageTypePal4,
		PageTypePal8,
		PageTypeRGB24,
		PageTypeBGR24
	}
	/// <summary>
	/// OutPixel is 0, OutActualSize is 1 and OutFitPage is 2.
	/// </summary>
	public enum PrintFormatValue
	{
		OutPixel,
		OutActualSize,
		OutFitPage
	}
	/// <summary>
	/// PrintAll is 0, PrintRange is 1 and PrintCurrent is 2.
	/// </summary>
	public enum RangeValue
	{
		PrintAll,
		PrintRange,
		PrintCurrent
	}
	/// <summary>
	/// VerifyExists is 0 through VerifyReadWrite at 3.
	/// </summary>
	public enum VerifyValue
	{
		VerifyExists,
		VerifyRead,
		VerifyWrite,
		VerifyReadWrite
	}
	/// <summary>
	/// InterfaceIsIDispatch makes this a dispatch-only interface. Calls go through IDispatch by DispId,
	/// so member order here does not matter, but every DispId must match the control and the class
	/// above.
	/// </summary>
	[ComImport]
	[Guid("009541A1-3B81-101C-92F3-040224009C02")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DImgAdmin
	{
		/// <summary>
		/// Carries the same DispId and BSTR marshaling as the class method. A call through this
		/// interface goes through IDispatch::Invoke with ID 101.
		/// </summary>
		[DispId(101)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetUniqueName([MarshalAs(UnmanagedType.BStr)] string Path, [MarshalAs(UnmanagedType.BStr)] string Template, [MarshalAs(UnmanagedType.BStr)] string Extension);

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(108)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		FileTypeValue GetSysFileType(short ImageType);

		[DispId(113)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ShowFileDialog(DlgOptionValue DialogOption, [MarshalAs(UnmanagedType.Struct), Optional] object hParentWnd);

		[DispId(114)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool VerifyImage(VerifyValue sOption);

		/// <summary>
		/// Must keep the same -552 as the class, or the About box call would no longer reach the
		/// control.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AboutBox();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(102)]
		void CreateDirectory([MarshalAs(UnmanagedType.BStr)] string lpszPath);

		[DispId(103)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Delete([MarshalAs(UnmanagedType.BStr)] string Object);

		[DispId(104)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ShowPrintDialog([MarshalAs(UnmanagedType.Struct), Optional] object hParentWnd);

		[DispId(105)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Append([MarshalAs(UnmanagedType.BStr)] string Source, int SourcePage, int NumPages, [MarshalAs(UnmanagedType.Struct), Optional] object CompressionType, [MarshalAs(UnmanagedType.Struct), Optional] object CompressionInfo);

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(106)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		CompTypeValue GetSysCompressionType(short ImageType);

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(107)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int GetSysCompressionInfo(short ImageType);

		[DispId(109)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DeletePages(int StartPage, int NumPages);

		[DispId(110)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Insert([MarshalAs(UnmanagedType.BStr)] string Source, int SourcePage, int DestinationPage, int NumPages, [MarshalAs(UnmanagedType.Struct), Optional] object CompressionType, [Optional] [MarshalAs(UnmanagedType.Struct)] object CompressionInfo);

		[DispId(111)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Replace([MarshalAs(UnmanagedType.BStr)] string Source, int SourcePage, int DestinationPage, int NumPages, [MarshalAs(UnmanagedType.Struct), Optional] object CompressionType, [MarshalAs(UnmanagedType.Struct), Optional] object CompressionInfo);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(112)]
		void SetSystemFileAttributes(PageTypeValue PageType, FileTypeValue FileType, CompTypeValue CompressionType, int CompressionInfo);

		[DispId(115)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetVersion();

		[DispId(120)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int ShowFileProperties([MarshalAs(UnmanagedType.BStr)] string OriginalFile, [Optional] [MarshalAs(UnmanagedType.Struct)] object bShowImageTabForOriginalFile, [Optional] [MarshalAs(UnmanagedType.Struct)] object bIsReadOnly);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(121)]
		void SetFileProperties();
	}
	/// <summary>
	/// ClassInterfaceType.None stops the runtime from generating a class interface, so COM sees
	/// only the implemented _DImgAdminEvents. FHidden keeps the type out of type-library browsers.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class _DImgAdminEvents_SinkHelper : _DImgAdminEvents
	{
		/// <summary>
		/// The constructor is internal, so only code in this assembly can create helpers. The
		/// cookie starts at 0.
		/// </summary>
		internal _DImgAdminEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
		}

		/// <summary>
		/// Holds the connection cookie for this helper and stays 0 until something stores one.
		/// </summary>
		public int m_dwCookie;
	}
	internal sealed partial class _DImgAdminEvents_EventProvider : _DImgAdminEvents_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor's cast and read by Init to look up the connection point.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Remains null until Init runs.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Remains null until Init runs, so anything that reads it must come after Init.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Must run after the constructor has set m_ConnectionPointContainer, or the lookup throws
		/// a NullReferenceException.
		/// </summary>
		private void Init()
		{
			IConnectionPoint connectionPoint = null;
			// The Guid(byte[]) constructor requires exactly 16 bytes and throws ArgumentException
			// for any other length.
			Guid riid = new Guid(new byte[]
			{
				162,
				65,
				149,
				0,
				129,
				59,
				28,
				16,
				146,
				243,
				4,
				2,
				36,
				0,
				156,
				2
			});
			// The ComTypes declaration has no PreserveSig, so a failing HRESULT surfaces as an
			// exception. When that happens, neither of the next two fields is assigned.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			// A fresh empty list is created on every call, so calling Init a second time drops any
			// helpers added before.
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Casting a COM object to IConnectionPointContainer queries it for that interface. If the
		/// object lacks it, InvalidCastException is thrown here rather than later in Init.
		/// </summary>
		public _DImgAdminEvents_EventProvider(object RCWFromCCW)
		{
			this.m_ConnectionPointContainer = (IConnectionPointContainer)RCWFromCCW;
		}

		public void Dispose()
		{
			// Invoking the virtual Finalize through reflection runs this instance's override, if
			// there is one, because the call dispatches on the runtime type.
			typeof(object).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
			// Without this line the garbage collector would run the finalizer again after Dispose
			// has already run it.
			GC.SuppressFinalize(this);
		}
	}
}
