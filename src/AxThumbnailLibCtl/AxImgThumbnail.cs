/*
 * Wraps the thumbnail ActiveX control for Windows Forms and turns its COM events into .NET events.
 * When AxHost calls CreateSink, the wrapper builds a multicaster bound to itself, advises it on
 * the control's event interface and keeps the cookie. DetachSink uses that cookie to disconnect.
 * The multicaster calls the RaiseOn methods, which forward to whichever handlers are attached and
 * pass on the sender they receive.
 */
namespace AxThumbnailLibCtl
{
	using System;
	using System.Windows.Forms;

	/// <summary>
	/// The Windows Forms wrapper of the thumbnail control. The control's events reach the
	/// multicaster, which raises them here with this wrapper as the sender. Events whose names
	/// Control already has take an Event suffix.
	/// </summary>
	[AxHost.Clsid("{E1A6B8A0-3603-101C-AC6E-040224009C02}")]
	public class AxImgThumbnail : AxHost
	{
		/// <summary>
		/// Created in CreateSink and handed to the connection point; it holds a reference back to
		/// this wrapper so it can reach the RaiseOn methods.
		/// </summary>
		private AxImgThumbnailEventMulticaster eventMulticaster;
		/// <summary>
		/// Set only when advising succeeds, and DetachSink needs it to disconnect the multicaster.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;

		/// <summary>
		/// The CLSID string given to AxHost is the same as the Clsid attribute above; it selects
		/// the control that AxHost creates.
		/// </summary>
		public AxImgThumbnail() : base("E1A6B8A0-3603-101C-AC6E-040224009C02")
		{
		}

		public event _DImgThumbnailEvents_ClickEventHandler ClickEvent;
		public event _DImgThumbnailEvents_DblClickEventHandler DblClick;
		public event _DImgThumbnailEvents_MouseDownEventHandler MouseDownEvent;
		public event _DImgThumbnailEvents_MouseUpEventHandler MouseUpEvent;
		public event _DImgThumbnailEvents_MouseMoveEventHandler MouseMoveEvent;
		public event _DImgThumbnailEvents_ThumbDropEventHandler ThumbDrop;
		public event _DImgThumbnailEvents_ThumbDragEventHandler ThumbDrag;
		public event _DImgThumbnailEvents_ErrorEventHandler Error;
		public event _DImgThumbnailEvents_KeyDownEventHandler KeyDownEvent;
		public event _DImgThumbnailEvents_KeyUpEventHandler KeyUpEvent;
		public event _DImgThumbnailEvents_ReadyStateChangeEventHandler ReadyStateChange;

		/// <summary>
		/// Connects the multicaster to the control's event interface once the control exists. A
		/// control that can't connect leaves the wrapper without events, as a wrapper does.
		/// </summary>
		protected override void CreateSink()
		{
			// Any failure, whether creating the multicaster or connecting it, is swallowed. The
			// wrapper still works, but its events never fire and cookie can stay null.
			try
			{
				this.eventMulticaster = new AxImgThumbnailEventMulticaster(this);
				this.cookie = new AxHost.ConnectionPointCookie(this.GetOcx(), this.eventMulticaster, typeof(ThumbnailLibCtl._DImgThumbnailEvents));
			}
			catch (Exception)
			{
			}
		}

		protected override void DetachSink()
		{
			try
			{
				// If CreateSink never set cookie, this throws NullReferenceException, which the
				// catch below absorbs, so detaching an unconnected wrapper does nothing.
				this.cookie.Disconnect();
			}
			catch (Exception)
			{
			}
		}

		internal void RaiseOnClickEvent(object sender, _DImgThumbnailEvents_ClickEvent e)
		{
			// With no handler attached the event field is null and the call is skipped; each
			// RaiseOn method below follows this same pattern.
			if (this.ClickEvent != null)
			{
				this.ClickEvent(sender, e);
			}
		}

		internal void RaiseOnDblClick(object sender, _DImgThumbnailEvents_DblClickEvent e)
		{
			if (this.DblClick != null)
			{
				this.DblClick(sender, e);
			}
		}

		internal void RaiseOnMouseDownEvent(object sender, _DImgThumbnailEvents_MouseDownEvent e)
		{
			if (this.MouseDownEvent != null)
			{
				this.MouseDownEvent(sender, e);
			}
		}

		internal void RaiseOnMouseUpEvent(object sender, _DImgThumbnailEvents_MouseUpEvent e)
		{
			if (this.MouseUpEvent != null)
			{
				this.MouseUpEvent(sender, e);
			}
		}

		internal void RaiseOnMouseMoveEvent(object sender, _DImgThumbnailEvents_MouseMoveEvent e)
		{
			if (this.MouseMoveEvent != null)
			{
				this.MouseMoveEvent(sender, e);
			}
		}

		internal void RaiseOnThumbDrop(object sender, _DImgThumbnailEvents_ThumbDropEvent e)
		{
			if (this.ThumbDrop != null)
			{
				this.ThumbDrop(sender, e);
			}
		}

		internal void RaiseOnThumbDrag(object sender, _DImgThumbnailEvents_ThumbDragEvent e)
		{
			if (this.ThumbDrag != null)
			{
				this.ThumbDrag(sender, e);
			}
		}

		internal void RaiseOnError(object sender, _DImgThumbnailEvents_ErrorEvent e)
		{
			if (this.Error != null)
			{
				this.Error(sender, e);
			}
		}

		internal void RaiseOnKeyDownEvent(object sender, _DImgThumbnailEvents_KeyDownEvent e)
		{
			if (this.KeyDownEvent != null)
			{
				this.KeyDownEvent(sender, e);
			}
		}

		internal void RaiseOnKeyUpEvent(object sender, _DImgThumbnailEvents_KeyUpEvent e)
		{
			if (this.KeyUpEvent != null)
			{
				this.KeyUpEvent(sender, e);
			}
		}

		internal void RaiseOnReadyStateChange(object sender, _DImgThumbnailEvents_ReadyStateChangeEvent e)
		{
			if (this.ReadyStateChange != null)
			{
				this.ReadyStateChange(sender, e);
			}
		}
	}
}
