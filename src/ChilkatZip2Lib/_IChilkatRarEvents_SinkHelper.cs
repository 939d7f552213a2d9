/*
 * Sink for the RAR event interface with a single public cookie field, zeroed by an internal
 * constructor that only this assembly can call.
 */
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace ChilkatZip2Lib
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	 public sealed class _IChilkatRarEvents_SinkHelper : _IChilkatRarEvents
	{
		public int m_dwCookie;
		
		internal _IChilkatRarEvents_SinkHelper()
		{
			m_dwCookie = 0;
		}
		
	}
	
	
}
