/*
 * Receives the zip event callbacks of _IChilkatZip2Events and forwards each one to the delegate in
 * its matching public field, doing nothing when that field is null. Handlers are attached by
 * assigning those fields directly. With ClassInterface(None), COM clients see only the implemented
 * event interface. Flag arguments arrive by reference and are passed to the delegate as out
 * parameters, so the handler's value is what goes back to the caller.
 */
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace ChilkatZip2Lib
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	 public sealed class _IChilkatZip2Events_SinkHelper : _IChilkatZip2Events
	{
		/// <summary>
		/// One public delegate per event; a null field turns that event into a no-op.
		/// </summary>
		public _IChilkatZip2Events_UnzipPercentDoneEventHandler m_UnzipPercentDoneDelegate;
		public _IChilkatZip2Events_WriteZipPercentDoneEventHandler m_WriteZipPercentDoneDelegate;
		public _IChilkatZip2Events_AddFilesEndEventHandler m_AddFilesEndDelegate;
		public _IChilkatZip2Events_FileUnzippedEventHandler m_FileUnzippedDelegate;
		public _IChilkatZip2Events_ToBeAddedEventHandler m_ToBeAddedDelegate;
		public _IChilkatZip2Events_FileAddedEventHandler m_FileAddedDelegate;
		public _IChilkatZip2Events_UnzipBeginEventHandler m_UnzipBeginDelegate;
		public _IChilkatZip2Events_UnzipEndEventHandler m_UnzipEndDelegate;
		public _IChilkatZip2Events_WriteZipBeginEventHandler m_WriteZipBeginDelegate;
		public _IChilkatZip2Events_WriteZipEndEventHandler m_WriteZipEndDelegate;
		public _IChilkatZip2Events_ToBeZippedEventHandler m_ToBeZippedDelegate;
		public _IChilkatZip2Events_FileZippedEventHandler m_FileZippedDelegate;
		public _IChilkatZip2Events_ToBeUnzippedEventHandler m_ToBeUnzippedDelegate;
		public _IChilkatZip2Events_AddFilesBeginEventHandler m_AddFilesBeginDelegate;
		public int m_dwCookie;
		
		public void UnzipPercentDone(int pctDone, ref int abortFlag)
		{
			if (m_UnzipPercentDoneDelegate != null)
			{
				// With a handler attached, the out call forces it to assign abortFlag, replacing
				// the caller's value; with none, the ref value returns unchanged. If a caller
				// passes 0 and the handler writes 1, the caller sees 1. For a combined delegate,
				// the last handler's write wins.
				m_UnzipPercentDoneDelegate(pctDone, out abortFlag);
			
			}
		
		}
		
		public void WriteZipPercentDone(int pctDone, ref int abortFlag)
		{
			if (m_WriteZipPercentDoneDelegate != null)
			{
				m_WriteZipPercentDoneDelegate(pctDone, out abortFlag);
			
			}
		
		}
		
		public void AddFilesEnd()
		{
			if (m_AddFilesEndDelegate != null)
			{
				// A notification with no arguments or result; a missing handler is silently
				// skipped.
				m_AddFilesEndDelegate();
			
			}
		
		}
		
		public void FileUnzipped(string filename, int fileSize, int pctDone, ref int abortFlag)
		{
			if (m_FileUnzippedDelegate != null)
			{
				m_FileUnzippedDelegate(filename, fileSize, pctDone, out abortFlag);
			
			}
		
		}
		
		public void ToBeAdded(string filename, int fileSize, ref int skipFlag)
		{
			if (m_ToBeAddedDelegate != null)
			{
				// skipFlag follows the same rule: the handler's out value, not the value passed
				// in, goes back to the caller.
				m_ToBeAddedDelegate(filename, fileSize, out skipFlag);
			
			}
		
		}
		
		public void FileAdded(string filename, int fileSize, ref int abortFlag)
		{
			if (m_FileAddedDelegate != null)
			{
				m_FileAddedDelegate(filename, fileSize, out abortFlag);
			
			}
		
		}
		
		public void UnzipBegin()
		{
			if (m_UnzipBeginDelegate != null)
			{
				m_UnzipBeginDelegate();
			
			}
		
		}
		
		public void UnzipEnd()
		{
			if (m_UnzipEndDelegate != null)
			{
				m_UnzipEndDelegate();
			
			}
		
		}
		
		public void WriteZipBegin()
		{
			if (m_WriteZipBeginDelegate != null)
			{
				m_WriteZipBeginDelegate();
			
			}
		
		}
		
		public void WriteZipEnd()
		{
			if (m_WriteZipEndDelegate != null)
			{
				m_WriteZipEndDelegate();
			
			}
		
		}
		
		public void ToBeZipped(string filename, int fileSize, ref int skipFlag)
		{
			if (m_ToBeZippedDelegate != null)
			{
				m_ToBeZippedDelegate(filename, fileSize, out skipFlag);
			
			}
		
		}
		
		public void FileZipped(string filename, int fileSize, int pctDone, ref int abortFlag)
		{
			if (m_FileZippedDelegate != null)
			{
				m_FileZippedDelegate(filename, fileSize, pctDone, out abortFlag);
			
			}
		
		}
		
		public void ToBeUnzipped(string filename, int fileSize, int pctDone, ref int skipFlag)
		{
			if (m_ToBeUnzippedDelegate != null)
			{
				// Unlike ToBeAdded and ToBeZipped, this pre-step event also carries pctDone.
				m_ToBeUnzippedDelegate(filename, fileSize, pctDone, out skipFlag);
			
			}
		
		}
		
		public void AddFilesBegin()
		{
			if (m_AddFilesBeginDelegate != null)
			{
				m_AddFilesBeginDelegate();
			
			}
		
		}
		
		internal _IChilkatZip2Events_SinkHelper()
		{
			// The fields already default to zero and null; these assignments make the empty state
			// explicit, so every callback does nothing until a handler is assigned.
			m_dwCookie = 0;
			m_UnzipPercentDoneDelegate = null;
			m_WriteZipPercentDoneDelegate = null;
			m_AddFilesEndDelegate = null;
			m_FileUnzippedDelegate = null;
			m_ToBeAddedDelegate = null;
			m_FileAddedDelegate = null;
			m_UnzipBeginDelegate = null;
			m_UnzipEndDelegate = null;
			m_WriteZipBeginDelegate = null;
			m_WriteZipEndDelegate = null;
			m_ToBeZippedDelegate = null;
			m_FileZippedDelegate = null;
			m_ToBeUnzippedDelegate = null;
			m_AddFilesBeginDelegate = null;
		}
		
	}
	
}
