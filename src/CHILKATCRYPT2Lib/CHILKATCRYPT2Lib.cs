/*
 * COM interop declarations for an IDispatch event source, matched by DispId, plus delegates with
 * the same signatures so .NET handlers can be attached to its progress and abort-check events.
 */
namespace CHILKATCRYPT2Lib {
  using System;
  using System.Runtime.InteropServices;

  /// <summary>
  /// Dispatch interface for ChilkatCrypt2 Events
  /// </summary>
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  [Guid("445E7755-E363-46E0-B3A8-011441B199E7")]
  [ComImport()]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface _IChilkatCrypt2Events {
    [DispId(1)]
    void PercentDone([In()] int pctDone);

    /// <summary>
    /// The handler gives its answer by assigning the out parameter abort.
    /// </summary>
    [DispId(2)]
    void AbortCheck(out int abort);
  }

  [ComVisible(false)]
  public delegate void _IChilkatCrypt2Events_PercentDoneEventHandler([In()] int pctDone);

  [ComVisible(false)]
  public delegate void _IChilkatCrypt2Events_AbortCheckEventHandler(out int abort);
}
