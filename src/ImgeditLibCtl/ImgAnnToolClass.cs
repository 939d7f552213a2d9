/*
 * Declares the annotation tool control as a COM-imported class: creating it asks COM to build the
 * registered object with this class id, and every method and event is marked extern, so calls go
 * to that object instead of managed code. Its methods are reached by dispatch id. Its events
 * belong to the COM source interface, which the event provider serves through connection points.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace ImgeditLibCtl
{
/// <summary>
/// FCanCreate and FControl flag the type as creatable and as a control. ComImport with the Guid
/// makes a new instance come from COM, and ClassInterfaceType.None means no class interface is
/// generated for it.
/// </summary>
[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
[ComSourceInterfaces("ImgeditLibCtl._DImgAnnToolEvents\0\0")]
[Guid("6D940285-9F11-11CE-83FD-02608C3EC08A")]
[ClassInterface(ClassInterfaceType.None)]
[ComImport]
public class ImgAnnToolClass : _DImgAnnTool, ImgAnnTool, _DImgAnnToolEvents_Event
{
    /// <summary>
    /// InternalCall extern members have no managed body; the runtime forwards each call to the COM
    /// object, using the DispId as its dispatch id. The returned BSTR is converted to a managed
    /// string.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [DispId(302)]
    extern public virtual string GetVersion () ;

    /// <summary>
    /// Width and Height are optional VARIANTs, so callers may leave them out. Left and Top are
    /// plain pixel ints.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(301)]
    extern public virtual void Draw ([ComAliasName("stdole.OLE_XPOS_PIXELS")] int Left, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Top, [MarshalAs(UnmanagedType.Struct), Optional] object Width, [MarshalAs(UnmanagedType.Struct), Optional] object Height) ;

    /// <summary>
    /// -552 is the standard dispatch id of an ActiveX about box.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(-552)]
    extern public virtual void AboutBox () ;

    /// <summary>
    /// Subscribing to these extern events goes through the COM event interface; no managed delegate
    /// field stores the handlers.
    /// </summary>
    extern public virtual event _DImgAnnToolEvents_ClickEventHandler Click ;

    extern public virtual event _DImgAnnToolEvents_MouseDownEventHandler MouseDown ;

    extern public virtual event _DImgAnnToolEvents_MouseMoveEventHandler MouseMove ;

    extern public virtual event _DImgAnnToolEvents_MouseUpEventHandler MouseUp ;

    extern public virtual event _DImgAnnToolEvents_KeyDownEventHandler KeyDown ;

    extern public virtual event _DImgAnnToolEvents_KeyPressEventHandler KeyPress ;

    extern public virtual event _DImgAnnToolEvents_KeyUpEventHandler KeyUp ;

    extern public virtual event _DImgAnnToolEvents_ErrorEventHandler Error ;

    extern public virtual event _DImgAnnToolEvents_ReadyStateChangeEventHandler ReadyStateChange ;
}

}
