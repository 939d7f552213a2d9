namespace ScanLibCtl {
    
    /// <summary>
    /// The events of the scan control as .NET events. Subscribing creates the provider named here
    /// with the control, which advises a sink helper on the control's connection point.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_DImgScanEvents), typeof(_DImgScanEvents_EventProvider))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _DImgScanEvents_Event {
        
        event _DImgScanEvents_ScanStartedEventHandler ScanStarted;
        
        event _DImgScanEvents_ScanDoneEventHandler ScanDone;
        
        event _DImgScanEvents_PageDoneEventHandler PageDone;
        
        event _DImgScanEvents_ScanUIDoneEventHandler ScanUIDone;
    }
    
    /// <summary>
    /// The coclass interface: its default interface's IID, created as ImgScanClass.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("84926CA1-2941-101C-816F-0E6013114B7F")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(ImgScanClass))]
    public interface ImgScan : _DImgScan, _DImgScanEvents_Event {
    }
    
    internal sealed partial class _DImgScanEvents_EventProvider {
        
        event _DImgScanEvents_ScanStartedEventHandler _DImgScanEvents_Event.ScanStarted {
            add { this.add_ScanStarted(value); }
            remove { this.remove_ScanStarted(value); }
        }
        
        event _DImgScanEvents_ScanDoneEventHandler _DImgScanEvents_Event.ScanDone {
            add { this.add_ScanDone(value); }
            remove { this.remove_ScanDone(value); }
        }
        
        event _DImgScanEvents_PageDoneEventHandler _DImgScanEvents_Event.PageDone {
            add { this.add_PageDone(value); }
            remove { this.remove_PageDone(value); }
        }
        
        event _DImgScanEvents_ScanUIDoneEventHandler _DImgScanEvents_Event.ScanUIDone {
            add { this.add_ScanUIDone(value); }
            remove { this.remove_ScanUIDone(value); }
        }
    }
}
