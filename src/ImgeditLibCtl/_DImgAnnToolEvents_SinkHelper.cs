/*
 * Receives the control's events as a managed implementation of its event interface and passes each
 * one to a stored delegate. The provider creates one helper per subscription, sets one delegate
 * field and the Advise cookie, and then advises it. Each event method calls its delegate when that
 * field is set and otherwise does nothing.
 */
using System.Runtime.InteropServices;
namespace ImgeditLibCtl
{
/// <summary>
/// FHidden keeps the type out of type library browsers, and ClassInterfaceType.None shows COM only
/// the event interface it implements.
/// </summary>
[TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
[ClassInterfaceAttribute(ClassInterfaceType.None)]
public sealed class _DImgAnnToolEvents_SinkHelper : _DImgAnnToolEvents
{
    /// <summary>
    /// These fields are public so the provider can set and compare them; in a helper made by the
    /// provider, only one of them is non-null.
    /// </summary>
    public _DImgAnnToolEvents_ClickEventHandler m_ClickDelegate ;
    public _DImgAnnToolEvents_MouseDownEventHandler m_MouseDownDelegate ;
    public _DImgAnnToolEvents_MouseMoveEventHandler m_MouseMoveDelegate ;
    public _DImgAnnToolEvents_MouseUpEventHandler m_MouseUpDelegate ;
    public _DImgAnnToolEvents_KeyDownEventHandler m_KeyDownDelegate ;
    public _DImgAnnToolEvents_KeyPressEventHandler m_KeyPressDelegate ;
    public _DImgAnnToolEvents_KeyUpEventHandler m_KeyUpDelegate ;
    public _DImgAnnToolEvents_ErrorEventHandler m_ErrorDelegate ;
    public _DImgAnnToolEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate ;

    /// <summary>
    /// Holds the Advise cookie that the provider passes to Unadvise; it is 0 until the provider
    /// stores the real value.
    /// </summary>
    public int m_dwCookie ;

    /// <summary>
    /// A null delegate means this helper serves another event, so the call is silently ignored.
    /// </summary>
    public void Click ()
    {
        if (m_ClickDelegate != null) { m_ClickDelegate() ;  return ; } ;
    }

    /// <summary>
    /// Button, Shift, X and Y pass straight through to the handler unchanged.
    /// </summary>
    public void MouseDown (short Button, short Shift, int X, int Y)
    {
        if (m_MouseDownDelegate != null) { m_MouseDownDelegate(Button, Shift, X, Y) ;  return ; } ;
    }

    public void MouseMove (short Button, short Shift, int X, int Y)
    {
        if (m_MouseMoveDelegate != null) { m_MouseMoveDelegate(Button, Shift, X, Y) ;  return ; } ;
    }

    public void MouseUp (short Button, short Shift, int X, int Y)
    {
        if (m_MouseUpDelegate != null) { m_MouseUpDelegate(Button, Shift, X, Y) ;  return ; } ;
    }

    /// <summary>
    /// KeyCode is passed by ref, so whatever the handler writes into it is what this method leaves
    /// in KeyCode.
    /// </summary>
    public void KeyDown (ref short KeyCode, short Shift)
    {
        if (m_KeyDownDelegate != null) { m_KeyDownDelegate(ref KeyCode, Shift) ;  return ; } ;
    }

    /// <summary>
    /// KeyAscii is passed by ref, so a value the handler writes into it stays in KeyAscii after the
    /// call.
    /// </summary>
    public void KeyPress (ref short KeyAscii)
    {
        if (m_KeyPressDelegate != null) { m_KeyPressDelegate(ref KeyAscii) ;  return ; } ;
    }

    /// <summary>
    /// As with KeyDown, the handler may rewrite KeyCode through the ref parameter.
    /// </summary>
    public void KeyUp (ref short KeyCode, short Shift)
    {
        if (m_KeyUpDelegate != null) { m_KeyUpDelegate(ref KeyCode, Shift) ;  return ; } ;
    }

    /// <summary>
    /// Description and CancelDisplay are passed by ref, so values the handler writes into them are
    /// left in them when this returns.
    /// </summary>
    public void Error (short Number, [In, Out] ref string Description, int Scode, string Source, string HelpFile, int HelpContext, ref bool CancelDisplay)
    {
        if (m_ErrorDelegate != null) { m_ErrorDelegate(Number, ref Description, Scode, Source, HelpFile, HelpContext, ref CancelDisplay) ;  return ; } ;
    }

    /// <summary>
    /// ReadyState is passed through to the handler as a plain int.
    /// </summary>
    public void ReadyStateChange (int ReadyState)
    {
        if (m_ReadyStateChangeDelegate != null) { m_ReadyStateChangeDelegate(ReadyState) ;  return ; } ;
    }

    /// <summary>
    /// The constructor is internal, so only this assembly creates helpers; the explicit zero and
    /// nulls equal the fields' default values.
    /// </summary>
    internal _DImgAnnToolEvents_SinkHelper ()
    {
        m_dwCookie = 0 ;
        m_ClickDelegate = null ;
        m_MouseDownDelegate = null ;
        m_MouseMoveDelegate = null ;
        m_MouseUpDelegate = null ;
        m_KeyDownDelegate = null ;
        m_KeyPressDelegate = null ;
        m_KeyUpDelegate = null ;
        m_ErrorDelegate = null ;
        m_ReadyStateChangeDelegate = null ;
    }
}

}
