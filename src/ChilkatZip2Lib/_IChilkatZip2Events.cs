/*
 * Declares the zip component's COM event contract and the .NET face it is given.
 * _IChilkatZip2Events is the dispatch interface the component calls by DispId. Each event gets a
 * delegate, the delegates are gathered as events on _IChilkatZip2Events_Event, and the
 * ComEventInterface attribute names the provider that the runtime creates when a handler is added.
 * The provider's explicit event members only forward to its add_ and remove_ methods, which do the
 * subscribing. The by-reference abort and skip flags of the dispatch interface become out
 * parameters in the delegates, so a handler reports them by assigning.
 */
using System;
using System.Runtime.InteropServices;

namespace ChilkatZip2Lib
{
	/// <summary>
	/// Dispatch interface for the zip component's events. Events are dispatched by id, so each
	/// DispId must match the component's event interface.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[Guid("6D37DED8-1944-4E32-93FD-B9610E0AD8E3")]
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IChilkatZip2Events
	{
		/// <summary>
		/// The runtime matches an incoming event call to a member by this number, not by name or
		/// position, so renumbering would route events to the wrong handler.
		/// </summary>
		[DispId(1)]
		void UnzipPercentDone([In] int pctDone, [In, Out] ref int abortFlag);

		/// <summary>
		/// abortFlag is [In, Out] ref, so the value a handler assigns travels back to the caller;
		/// Program sets it to 1 once pctDone reaches 50.
		/// </summary>
		[DispId(2)]
		void WriteZipPercentDone([In] int pctDone, [In, Out] ref int abortFlag);

		[DispId(3)]
		void AddFilesEnd();

		[DispId(4)]
		void FileUnzipped([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int pctDone, [In, Out] ref int abortFlag);

		/// <summary>
		/// ToBeAdded, ToBeZipped and ToBeUnzipped pass a skipFlag where the others pass an
		/// abortFlag; both kinds are by-reference ints handled the same way.
		/// </summary>
		[DispId(5)]
		void ToBeAdded([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In, Out] ref int skipFlag);

		[DispId(6)]
		void FileAdded([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In, Out] ref int abortFlag);

		[DispId(7)]
		void UnzipBegin();

		[DispId(8)]
		void UnzipEnd();

		/// <summary>
		/// WriteZipBegin and the other Begin and End events take no arguments, so their delegates
		/// are parameterless.
		/// </summary>
		[DispId(9)]
		void WriteZipBegin();

		[DispId(10)]
		void WriteZipEnd();

		[DispId(11)]
		void ToBeZipped([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In, Out] ref int skipFlag);

		[DispId(12)]
		void FileZipped([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int pctDone, [In, Out] ref int abortFlag);

		[DispId(13)]
		void ToBeUnzipped([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int pctDone, [In, Out] ref int skipFlag);

		[DispId(14)]
		void AddFilesBegin();
	}

	/// <summary>
	/// The delegate declares abortFlag as out, so every handler must assign it before returning,
	/// and a value passed in by the caller cannot be read by the handler.
	/// </summary>
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_UnzipPercentDoneEventHandler([In] int pctDone, out int abortFlag);

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_WriteZipPercentDoneEventHandler([In] int pctDone, out int abortFlag);

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_AddFilesEndEventHandler();

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_FileUnzippedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int pctDone, out int abortFlag);

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_ToBeAddedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int skipFlag);

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_FileAddedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int abortFlag);

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_UnzipBeginEventHandler();

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_UnzipEndEventHandler();

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_WriteZipBeginEventHandler();

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_WriteZipEndEventHandler();

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_ToBeZippedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, out int skipFlag);

	/// <summary>
	/// Dispatch arguments are matched by position, so filename, fileSize, pctDone and the flag must
	/// keep the order of the dispatch interface's FileZipped.
	/// </summary>
	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_FileZippedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int pctDone, out int abortFlag);

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_ToBeUnzippedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string filename, [In] int fileSize, [In] int pctDone, out int skipFlag);

	[ComVisible(false)]
	public delegate void _IChilkatZip2Events_AddFilesBeginEventHandler();

	/// <summary>
	/// ComEventInterface pairs this .NET interface with the dispatch interface and the provider
	/// type; ComVisible(false) keeps it out of COM, since it serves only .NET subscribers.
	/// </summary>
	[ComEventInterface(typeof(_IChilkatZip2Events), typeof(_IChilkatZip2Events_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _IChilkatZip2Events_Event
	{
		event _IChilkatZip2Events_UnzipPercentDoneEventHandler UnzipPercentDone;

		event _IChilkatZip2Events_WriteZipPercentDoneEventHandler WriteZipPercentDone;

		event _IChilkatZip2Events_AddFilesEndEventHandler AddFilesEnd;

		event _IChilkatZip2Events_FileUnzippedEventHandler FileUnzipped;

		event _IChilkatZip2Events_ToBeAddedEventHandler ToBeAdded;

		event _IChilkatZip2Events_FileAddedEventHandler FileAdded;

		event _IChilkatZip2Events_UnzipBeginEventHandler UnzipBegin;

		event _IChilkatZip2Events_UnzipEndEventHandler UnzipEnd;

		event _IChilkatZip2Events_WriteZipBeginEventHandler WriteZipBegin;

		event _IChilkatZip2Events_WriteZipEndEventHandler WriteZipEnd;

		event _IChilkatZip2Events_ToBeZippedEventHandler ToBeZipped;

		event _IChilkatZip2Events_FileZippedEventHandler FileZipped;

		event _IChilkatZip2Events_ToBeUnzippedEventHandler ToBeUnzipped;

		event _IChilkatZip2Events_AddFilesBeginEventHandler AddFilesBegin;
	}

	internal sealed partial class _IChilkatZip2Events_EventProvider
	{
		/// <summary>
		/// These are explicit implementations, so the events can be reached only through an
		/// _IChilkatZip2Events_Event reference, which is how Program gets one. Each accessor passes
		/// the handler straight to add_ or remove_, and all fourteen pairs follow this pattern.
		/// </summary>
		event _IChilkatZip2Events_UnzipPercentDoneEventHandler _IChilkatZip2Events_Event.UnzipPercentDone
		{
			add { add_UnzipPercentDone(value); }
			remove { remove_UnzipPercentDone(value); }
		}

		event _IChilkatZip2Events_WriteZipPercentDoneEventHandler _IChilkatZip2Events_Event.WriteZipPercentDone
		{
			add { add_WriteZipPercentDone(value); }
			remove { remove_WriteZipPercentDone(value); }
		}

		event _IChilkatZip2Events_AddFilesEndEventHandler _IChilkatZip2Events_Event.AddFilesEnd
		{
			add { add_AddFilesEnd(value); }
			remove { remove_AddFilesEnd(value); }
		}

		event _IChilkatZip2Events_FileUnzippedEventHandler _IChilkatZip2Events_Event.FileUnzipped
		{
			add { add_FileUnzipped(value); }
			remove { remove_FileUnzipped(value); }
		}

		event _IChilkatZip2Events_ToBeAddedEventHandler _IChilkatZip2Events_Event.ToBeAdded
		{
			add { add_ToBeAdded(value); }
			remove { remove_ToBeAdded(value); }
		}

		event _IChilkatZip2Events_FileAddedEventHandler _IChilkatZip2Events_Event.FileAdded
		{
			add { add_FileAdded(value); }
			remove { remove_FileAdded(value); }
		}

		event _IChilkatZip2Events_UnzipBeginEventHandler _IChilkatZip2Events_Event.UnzipBegin
		{
			add { add_UnzipBegin(value); }
			remove { remove_UnzipBegin(value); }
		}

		event _IChilkatZip2Events_UnzipEndEventHandler _IChilkatZip2Events_Event.UnzipEnd
		{
			add { add_UnzipEnd(value); }
			remove { remove_UnzipEnd(value); }
		}

		event _IChilkatZip2Events_WriteZipBeginEventHandler _IChilkatZip2Events_Event.WriteZipBegin
		{
			add { add_WriteZipBegin(value); }
			remove { remove_WriteZipBegin(value); }
		}

		event _IChilkatZip2Events_WriteZipEndEventHandler _IChilkatZip2Events_Event.WriteZipEnd
		{
			add { add_WriteZipEnd(value); }
			remove { remove_WriteZipEnd(value); }
		}

		event _IChilkatZip2Events_ToBeZippedEventHandler _IChilkatZip2Events_Event.ToBeZipped
		{
			add { add_ToBeZipped(value); }
			remove { remove_ToBeZipped(value); }
		}

		event _IChilkatZip2Events_FileZippedEventHandler _IChilkatZip2Events_Event.FileZipped
		{
			add { add_FileZipped(value); }
			remove { remove_FileZipped(value); }
		}

		event _IChilkatZip2Events_ToBeUnzippedEventHandler _IChilkatZip2Events_Event.ToBeUnzipped
		{
			add { add_ToBeUnzipped(value); }
			remove { remove_ToBeUnzipped(value); }
		}

		/// <summary>
		/// AddFilesBegin has DispId 14, the highest. A new event needs a new DispId in the dispatch
		/// interface, a delegate, an event on the interface and a pair of accessors here.
		/// </summary>
		event _IChilkatZip2Events_AddFilesBeginEventHandler _IChilkatZip2Events_Event.AddFilesBegin
		{
			add { add_AddFilesBegin(value); }
			remove { remove_AddFilesBegin(value); }
		}
	}
}
