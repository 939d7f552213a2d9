/*
 * Bridges .NET event subscription to a COM connection point for the zip component's event
 * interface. Each add_ accessor wraps one handler in a new sink helper and advises the source with
 * it. Each remove_ accessor finds the first helper holding an equal handler and unadvises it. All
 * accessors share one connection point and one helper list: Init creates them on the first
 * subscription, and they are dropped again when the last helper of any event kind goes. Every
 * accessor runs under lock(this), so adds and removes from several threads are serialized.
 */
namespace ChilkatZip2Lib
{
	using System;
	using System.Collections;
	using System.Runtime.InteropServices;
	using System.Runtime.InteropServices.ComTypes;

	/// <summary>
	///Provider class for _IChilkatZip2Events_Event
	/// </summary>
	internal sealed partial class _IChilkatZip2Events_EventProvider : _IChilkatZip2Events_Event, IDisposable
	{
		/// <summary>
		/// This is the source object given to the constructor. Init uses it to look up the
		/// connection point, and it is kept so Init can run again after a full teardown.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Helpers for every event kind share this one list. Each entry carries its own Advise
		/// cookie and has only the delegate field for its own event set. The field is null before
		/// the first add and after the last removal.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// This is null until Init succeeds, and null again once the last helper is removed and the
		/// pointer released. The add_ accessors test it to decide whether Init must run first.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// This is called only from add_ accessors, inside the lock, when m_ConnectionPoint is
		/// null.
		/// </summary>
		private void Init()
		{
			IConnectionPoint pCP = null;
			// These sixteen bytes form the IID of the outgoing event interface requested from the
			// container.
			Guid riid = new Guid(new byte[] { 0xd8, 0xde, 0x37, 0x6d, 0x44, 0x19, 0x32, 0x4e, 0x93, 0xfd, 0xb9, 0x61, 0xe, 0xa, 0xd8, 0xe3 });
			// A failing HRESULT surfaces as an exception, so m_ConnectionPoint stays null and the
			// next add retries Init.
			m_ConnectionPointContainer.FindConnectionPoint( ref riid, out pCP);
			m_ConnectionPoint = pCP;
			// A new list is made on each Init because the last removal sets this field to null.
			m_aEventSinkHelpers = new ArrayList();
		}

		/// <summary>
		/// Each call advises a separate sink, even for a handler added before. Adding one handler
		/// twice therefore gives two connections and two list entries, and it needs two removes.
		/// </summary>
		public void add_UnzipPercentDone(_IChilkatZip2Events_UnzipPercentDoneEventHandler handler)
		{
			// The null check, Init, Advise and list add must not interleave with a removal that
			// nulls the shared fields.
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				// Advise gives the helper to the COM source and returns the cookie that Unadvise
				// needs later. Storing the cookie on the helper is what lets a removal close the
				// right connection.
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_UnzipPercentDoneDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// This does nothing when no helper was ever added or none holds an equal delegate.
		/// Delegate Equals compares target and method, so a new delegate over the same object and
		/// method still matches.
		/// </summary>
		public void remove_UnzipPercentDone(_IChilkatZip2Events_UnzipPercentDoneEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					// cnt is the count before any removal; the do-while runs only when cnt is
					// positive and stops at the first match.
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							// Helpers made for other events leave this field null, so the null
							// check skips them.
							if(sinkHelper.m_UnzipPercentDoneDelegate != null && sinkHelper.m_UnzipPercentDoneDelegate.Equals(handler))
							{
								// Removing inside the loop is sound only because the loop breaks
								// right after, so no index is read past the shift.
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								// cnt counts helpers of every event kind, so the connection stays
								// open while any other subscription remains. For example, with
								// list [UnzipBegin helper, this helper], cnt is 2 and the match is
								// at index 1; that helper is removed, the loop breaks, and the
								// connection point is kept.
								if(cnt > 1)
								{
									break;
								}
								// When cnt was 1 the list is now empty, so the connection point's
								// COM reference is released and both fields are nulled. This
								// returns the provider to its state before the first add.
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// This takes the same steps as add_UnzipPercentDone but writes only
		/// m_WriteZipPercentDoneDelegate on the new helper, leaving its other delegate fields null.
		/// </summary>
		public void add_WriteZipPercentDone(_IChilkatZip2Events_WriteZipPercentDoneEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_WriteZipPercentDoneDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// Only helpers created by add_WriteZipPercentDone have this field set, so a handler
		/// subscribed to another event is never removed here.
		/// </summary>
		public void remove_WriteZipPercentDone(_IChilkatZip2Events_WriteZipPercentDoneEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_WriteZipPercentDoneDelegate != null && sinkHelper.m_WriteZipPercentDoneDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// Init runs here too if this is the first subscription of any kind, or the first one after
		/// everything was removed.
		/// </summary>
		public void add_AddFilesEnd(_IChilkatZip2Events_AddFilesEndEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_AddFilesEndDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// If the same handler was added twice, one call removes only the helper at the lower index
		/// and leaves the other advised.
		/// </summary>
		public void remove_AddFilesEnd(_IChilkatZip2Events_AddFilesEndEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_AddFilesEndDelegate != null && sinkHelper.m_AddFilesEndDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// Subscribing costs one Advise call to the COM source for each handler, not for each event
		/// kind.
		/// </summary>
		public void add_FileUnzipped(_IChilkatZip2Events_FileUnzippedEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_FileUnzippedDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// Unadvise uses the cookie stored at add time, and it runs before any release, so the
		/// connection point is still held when the sink is detached.
		/// </summary>
		public void remove_FileUnzipped(_IChilkatZip2Events_FileUnzippedEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_FileUnzippedDelegate != null && sinkHelper.m_FileUnzippedDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// If Advise throws, the list is unchanged, because the helper is listed only after Advise
		/// returns.
		/// </summary>
		public void add_ToBeAdded(_IChilkatZip2Events_ToBeAddedEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_ToBeAddedDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// Removing an entry from the middle shifts later entries down one slot. Their cookies move
		/// with them, so later removals still unadvise the right connection.
		/// </summary>
		public void remove_ToBeAdded(_IChilkatZip2Events_ToBeAddedEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_ToBeAddedDelegate != null && sinkHelper.m_ToBeAddedDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// The list keeps a managed reference to each advised helper, which is how a remove_
		/// accessor finds it and its cookie.
		/// </summary>
		public void add_FileAdded(_IChilkatZip2Events_FileAddedEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_FileAddedDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// For example, with helpers [FileAdded A, FileAdded B], removing B gives: index 0 fails
		/// Equals, index 1 matches, cnt is 2, so only that helper goes.
		/// </summary>
		public void remove_FileAdded(_IChilkatZip2Events_FileAddedEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_FileAddedDelegate != null && sinkHelper.m_FileAddedDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// A helper records which event it serves only through which delegate field is non-null.
		/// </summary>
		public void add_UnzipBegin(_IChilkatZip2Events_UnzipBeginEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_UnzipBeginDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// cnt is read once, before the loop, and the loop exits at the match, so the changed count
		/// after RemoveAt is never used.
		/// </summary>
		public void remove_UnzipBegin(_IChilkatZip2Events_UnzipBeginEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_UnzipBeginDelegate != null && sinkHelper.m_UnzipBeginDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// Because the lock is held during Advise, a concurrent remove waits until the cookie is
		/// stored and the helper is listed.
		/// </summary>
		public void add_UnzipEnd(_IChilkatZip2Events_UnzipEndEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_UnzipEndDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// After the last removal of any kind, a later add_ of any event calls Init again and gets
		/// a fresh connection point.
		/// </summary>
		public void remove_UnzipEnd(_IChilkatZip2Events_UnzipEndEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_UnzipEndDelegate != null && sinkHelper.m_UnzipEndDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// This follows the same add steps, and the only field it writes on its new helper is
		/// m_WriteZipBeginDelegate.
		/// </summary>
		public void add_WriteZipBegin(_IChilkatZip2Events_WriteZipBeginEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_WriteZipBeginDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_WriteZipBegin(_IChilkatZip2Events_WriteZipBeginEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_WriteZipBeginDelegate != null && sinkHelper.m_WriteZipBeginDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		public void add_WriteZipEnd(_IChilkatZip2Events_WriteZipEndEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_WriteZipEndDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// If the list already went to null after a full teardown, this skips the search and
		/// returns without calling Unadvise.
		/// </summary>
		public void remove_WriteZipEnd(_IChilkatZip2Events_WriteZipEndEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_WriteZipEndDelegate != null && sinkHelper.m_WriteZipEndDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// A subscription here is independent of any handler added for FileZipped or ToBeUnzipped:
		/// each gets its own helper and cookie.
		/// </summary>
		public void add_ToBeZipped(_IChilkatZip2Events_ToBeZippedEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_ToBeZippedDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_ToBeZipped(_IChilkatZip2Events_ToBeZippedEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_ToBeZippedDelegate != null && sinkHelper.m_ToBeZippedDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// The connection point reached through Init is shared with every other event kind, so this
		/// only adds one more advised sink to it.
		/// </summary>
		public void add_FileZipped(_IChilkatZip2Events_FileZippedEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_FileZippedDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_FileZipped(_IChilkatZip2Events_FileZippedEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_FileZippedDelegate != null && sinkHelper.m_FileZippedDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// Like the other add_ accessors, this returns only after the helper is advised and listed.
		/// </summary>
		public void add_ToBeUnzipped(_IChilkatZip2Events_ToBeUnzippedEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_ToBeUnzippedDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_ToBeUnzipped(_IChilkatZip2Events_ToBeUnzippedEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_ToBeUnzippedDelegate != null && sinkHelper.m_ToBeUnzippedDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// This is the last add_ accessor and follows the same lazy Init, Advise, store cookie,
		/// list steps.
		/// </summary>
		public void add_AddFilesBegin(_IChilkatZip2Events_AddFilesBeginEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
				{
					Init();
				}

				_IChilkatZip2Events_SinkHelper sinkHelper = new _IChilkatZip2Events_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_AddFilesBeginDelegate = handler;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		/// <summary>
		/// As in every remove_ accessor, the connection point is released only when this was the
		/// sole remaining helper of any kind.
		/// </summary>
		public void remove_AddFilesBegin(_IChilkatZip2Events_AddFilesBeginEventHandler handler)
		{
			lock(this)
			{
				if(m_aEventSinkHelpers != null)
				{
					int cnt = m_aEventSinkHelpers.Count;
					int index = 0;
					if(0 < cnt)
					{	do
						{
							_IChilkatZip2Events_SinkHelper sinkHelper = (_IChilkatZip2Events_SinkHelper)(m_aEventSinkHelpers[index]);
							if(sinkHelper.m_AddFilesBeginDelegate != null && sinkHelper.m_AddFilesBeginDelegate.Equals(handler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if(cnt > 1)
								{
									break;
								}
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
								break;
							}
							index++;
						} while(index < cnt);
					}
				}
			}
		}

		/// <summary>
		/// The constructor only casts and stores the container, and no COM call happens until the
		/// first add_. An object that does not implement IConnectionPointContainer throws
		/// InvalidCastException here.
		/// </summary>
		public _IChilkatZip2Events_EventProvider(Object container)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer)container;
		}

		public void Dispose()
		{
			// Reflection fetches Object.Finalize and invokes it on this instance.
			// MethodInfo.Invoke dispatches virtually, so any finalizer override on the type runs
			// now, and SuppressFinalize below keeps the GC from running it a second time.
			typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
			System.GC.SuppressFinalize(this);
		}
	}
}
