/*
 * Defines the managed side of the thumbnail control's events: one argument class per callback, a
 * sink class that implements the _DImgThumbnailEvents interface, and a delegate type per event.
 * Each callback on the sink wraps its parameters in the matching argument object and passes it to
 * a RaiseOn... method of the owning AxImgThumbnail, with that control as sender. For the Error,
 * KeyDown and KeyUp callbacks, which take ref parameters, the sink copies chosen fields back out
 * of the argument object after the raise call returns. That lets handlers change what the caller
 * receives.
 */
namespace AxThumbnailLibCtl
{
	using System.Runtime.InteropServices;
	using System.Windows.Forms;

	/// <summary>
	/// Each argument class only stores its constructor parameters, unchanged, in public mutable
	/// fields, so handlers can read and overwrite them.
	/// </summary>
	public class _DImgThumbnailEvents_ClickEvent
	{
		public _DImgThumbnailEvents_ClickEvent(int thumbNumber)
		{
			this.thumbNumber = thumbNumber;
		}
		public int thumbNumber;
	}

	public class _DImgThumbnailEvents_DblClickEvent
	{
		public _DImgThumbnailEvents_DblClickEvent(int thumbNumber)
		{
			this.thumbNumber = thumbNumber;
		}
		public int thumbNumber;
	}

	public class _DImgThumbnailEvents_MouseDownEvent
	{
		/// <summary>
		/// The coordinates and the button and shift values are stored exactly as the callback
		/// supplies them; no unit or flag conversion happens here.
		/// </summary>
		public _DImgThumbnailEvents_MouseDownEvent(short button, short shift, int x, int y, int thumbNumber)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
			this.thumbNumber = thumbNumber;
		}
		public short button;
		public short shift;
		public int x;
		public int y;
		public int thumbNumber;
	}

	public class _DImgThumbnailEvents_MouseUpEvent
	{
		public _DImgThumbnailEvents_MouseUpEvent(short button, short shift, int x, int y, int thumbNumber)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
			this.thumbNumber = thumbNumber;
		}
		public short button;
		public short shift;
		public int x;
		public int y;
		public int thumbNumber;
	}

	public class _DImgThumbnailEvents_MouseMoveEvent
	{
		public _DImgThumbnailEvents_MouseMoveEvent(short button, short shift, int x, int y, int thumbNumber)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
			this.thumbNumber = thumbNumber;
		}
		public short button;
		public short shift;
		public int x;
		public int y;
		public int thumbNumber;
	}

	/// <summary>
	/// Holds the callback's insert position, drop count and shift state for a drop; the sink copies
	/// nothing back from this object.
	/// </summary>
	public class _DImgThumbnailEvents_ThumbDropEvent
	{
		public _DImgThumbnailEvents_ThumbDropEvent(int insertBefore, int dropCount, short shift)
		{
			this.insertBefore = insertBefore;
			this.dropCount = dropCount;
			this.shift = shift;
		}
		public int insertBefore;
		public int dropCount;
		public short shift;
	}

	public class _DImgThumbnailEvents_ThumbDragEvent
	{
		public _DImgThumbnailEvents_ThumbDragEvent(int dragCount, short shift)
		{
			this.dragCount = dragCount;
			this.shift = shift;
		}
		public int dragCount;
		public short shift;
	}

	/// <summary>
	/// Of these fields, only description and cancelDisplay flow back to the caller, because the
	/// sink copies just those two after the handlers run. Changes to the other fields are lost.
	/// </summary>
	public class _DImgThumbnailEvents_ErrorEvent
	{
		public _DImgThumbnailEvents_ErrorEvent(short number, string description, int scode, string source, string helpFile, int helpContext, bool cancelDisplay)
		{
			this.number = number;
			this.description = description;
			this.scode = scode;
			this.source = source;
			this.helpFile = helpFile;
			this.helpContext = helpContext;
			this.cancelDisplay = cancelDisplay;
		}
		public short number;
		public string description;
		public int scode;
		public string source;
		public string helpFile;
		public int helpContext;
		public bool cancelDisplay;
	}

	/// <summary>
	/// A handler that rewrites keyCode changes the value handed back through the sink's ref
	/// parameter. Changes to shift are not returned.
	/// </summary>
	public class _DImgThumbnailEvents_KeyDownEvent
	{
		public _DImgThumbnailEvents_KeyDownEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
		public short keyCode;
		public short shift;
	}

	public class _DImgThumbnailEvents_KeyUpEvent
	{
		public _DImgThumbnailEvents_KeyUpEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
		public short keyCode;
		public short shift;
	}

	public class _DImgThumbnailEvents_ReadyStateChangeEvent
	{
		public _DImgThumbnailEvents_ReadyStateChangeEvent(int readyState)
		{
			this.readyState = readyState;
		}
		public int readyState;
	}

	/// <summary>
	/// With ClassInterfaceType.None, COM gets no generated class interface and sees this type only
	/// through the interfaces it implements.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxImgThumbnailEventMulticaster : ThumbnailLibCtl._DImgThumbnailEvents
	{
		/// <summary>
		/// The control that receives every forwarded event. It is set once in the constructor and
		/// never checked for null, so a null parent throws at the first callback.
		/// </summary>
		private AxImgThumbnail parent;

		public AxImgThumbnailEventMulticaster(AxImgThumbnail parent)
		{
			this.parent = parent;
		}

		/// <summary>
		/// Every callback follows the same pattern: build a fresh argument object, then call the
		/// parent's raise method with the parent itself as sender.
		/// </summary>
		public virtual void Click(int thumbNumber)
		{
			_DImgThumbnailEvents_ClickEvent e = new _DImgThumbnailEvents_ClickEvent(thumbNumber);
			parent.RaiseOnClickEvent(parent, e);
		}
		public virtual void DblClick(int thumbNumber)
		{
			_DImgThumbnailEvents_DblClickEvent e = new _DImgThumbnailEvents_DblClickEvent(thumbNumber);
			parent.RaiseOnDblClick(parent, e);
		}
		public virtual void MouseDown(short button, short shift, int x, int y, int thumbNumber)
		{
			_DImgThumbnailEvents_MouseDownEvent e = new _DImgThumbnailEvents_MouseDownEvent(button, shift, x, y, thumbNumber);
			parent.RaiseOnMouseDownEvent(parent, e);
		}
		public virtual void MouseUp(short button, short shift, int x, int y, int thumbNumber)
		{
			_DImgThumbnailEvents_MouseUpEvent e = new _DImgThumbnailEvents_MouseUpEvent(button, shift, x, y, thumbNumber);
			parent.RaiseOnMouseUpEvent(parent, e);
		}
		public virtual void MouseMove(short button, short shift, int x, int y, int thumbNumber)
		{
			_DImgThumbnailEvents_MouseMoveEvent e = new _DImgThumbnailEvents_MouseMoveEvent(button, shift, x, y, thumbNumber);
			parent.RaiseOnMouseMoveEvent(parent, e);
		}
		public virtual void ThumbDrop(int insertBefore, int dropCount, short shift)
		{
			_DImgThumbnailEvents_ThumbDropEvent e = new _DImgThumbnailEvents_ThumbDropEvent(insertBefore, dropCount, shift);
			parent.RaiseOnThumbDrop(parent, e);
		}
		public virtual void ThumbDrag(int dragCount, short shift)
		{
			_DImgThumbnailEvents_ThumbDragEvent e = new _DImgThumbnailEvents_ThumbDragEvent(dragCount, shift);
			parent.RaiseOnThumbDrag(parent, e);
		}
		/// <summary>
		/// The copy-back must come after RaiseOnError returns, since only then do the fields hold
		/// the handlers' edits. For example, cancelDisplay comes in as false, a handler sets
		/// e.cancelDisplay to true, and the caller's ref variable ends up true.
		/// </summary>
		public virtual void Error(short number, ref string description, int scode, string source, string helpFile, int helpContext, ref bool cancelDisplay)
		{
			_DImgThumbnailEvents_ErrorEvent e = new _DImgThumbnailEvents_ErrorEvent(number, description, scode, source, helpFile, helpContext, cancelDisplay);
			parent.RaiseOnError(parent, e);
			description = e.description;
			cancelDisplay = e.cancelDisplay;
		}
		/// <summary>
		/// Only keyCode is written back. If a handler sets e.keyCode to 0, the caller's keyCode
		/// becomes 0; shift is passed in by value and cannot change.
		/// </summary>
		public virtual void KeyDown(ref short keyCode, short shift)
		{
			_DImgThumbnailEvents_KeyDownEvent e = new _DImgThumbnailEvents_KeyDownEvent(keyCode, shift);
			parent.RaiseOnKeyDownEvent(parent, e);
			keyCode = e.keyCode;
		}
		public virtual void KeyUp(ref short keyCode, short shift)
		{
			_DImgThumbnailEvents_KeyUpEvent e = new _DImgThumbnailEvents_KeyUpEvent(keyCode, shift);
			parent.RaiseOnKeyUpEvent(parent, e);
			keyCode = e.keyCode;
		}
		/// <summary>
		/// The ready state is forwarded as the raw integer; nothing here maps it to named states.
		/// </summary>
		public virtual void ReadyStateChange(int readyState)
		{
			_DImgThumbnailEvents_ReadyStateChangeEvent e = new _DImgThumbnailEvents_ReadyStateChangeEvent(readyState);
			parent.RaiseOnReadyStateChange(parent, e);
		}
	}

	/// <summary>
	/// Every handler takes (sender, args). The sink always passes the owning control as sender, so
	/// handlers may cast sender to that control.
	/// </summary>
	public delegate void _DImgThumbnailEvents_ClickEventHandler(object sender, _DImgThumbnailEvents_ClickEvent e);
	public delegate void _DImgThumbnailEvents_DblClickEventHandler(object sender, _DImgThumbnailEvents_DblClickEvent e);
	public delegate void _DImgThumbnailEvents_ErrorEventHandler(object sender, _DImgThumbnailEvents_ErrorEvent e);
	public delegate void _DImgThumbnailEvents_KeyDownEventHandler(object sender, _DImgThumbnailEvents_KeyDownEvent e);
	public delegate void _DImgThumbnailEvents_KeyUpEventHandler(object sender, _DImgThumbnailEvents_KeyUpEvent e);
	public delegate void _DImgThumbnailEvents_MouseDownEventHandler(object sender, _DImgThumbnailEvents_MouseDownEvent e);
	public delegate void _DImgThumbnailEvents_MouseMoveEventHandler(object sender, _DImgThumbnailEvents_MouseMoveEvent e);
	public delegate void _DImgThumbnailEvents_MouseUpEventHandler(object sender, _DImgThumbnailEvents_MouseUpEvent e);
	public delegate void _DImgThumbnailEvents_ReadyStateChangeEventHandler(object sender, _DImgThumbnailEvents_ReadyStateChangeEvent e);
	public delegate void _DImgThumbnailEvents_ThumbDragEventHandler(object sender, _DImgThumbnailEvents_ThumbDragEvent e);
	public delegate void _DImgThumbnailEvents_ThumbDropEventHandler(object sender, _DImgThumbnailEvents_ThumbDropEvent e);
}
