/*
 * Exposes a COM scanning control to .NET: two dispatch interfaces describe the control's methods
 * and the events it raises, ImgScanClass binds them to the COM class, and enums name the numeric
 * options those methods take and return. Events reach managed code through
 * _DImgScanEvents_EventProvider. The provider looks up a connection point on the COM object when a
 * handler is first added, advises one _DImgScanEvents_SinkHelper per added handler, and keeps the
 * sinks with their cookies in a list. The COM object calls each sink, and each sink forwards to
 * its single delegate. The connection point and list are shared by every add and remove method and
 * guarded by a lock on the provider.
 */
namespace ScanLibCtl {
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Outgoing dispatch interface: the COM object calls these members through IDispatch by DispId.
    /// Each DispIdAttribute value, not the method name or its position, decides which member a call
    /// lands on, so changing an id reroutes or drops that event.
    /// </summary>
    [
        System.Runtime.InteropServices.ComImportAttribute(),
        System.Runtime.InteropServices.GuidAttribute("84926CA2-2941-101C-816F-0E6013114B7F"), 
        System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), 
        System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)
    ]
    public interface _DImgScanEvents {
        
        /// <summary>
        /// DispId 1; takes no arguments, so the sink only checks for a registered delegate before
        /// forwarding.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScanStarted();
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScanDone();
        
        /// <summary>
        /// PageNumber arrives as a 32-bit int from the COM caller and is passed unchanged to the
        /// PageDone delegate by _DImgScanEvents_SinkHelper.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void PageDone(int PageNumber);
        
        /// <summary>
        /// DispId 4. Like the other events, it reaches every advised sink whichever event that sink
        /// was created for.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScanUIDone();
    }
    
    /// <summary>
    /// Incoming dispatch interface of the control. Calls go through IDispatch by DispId, so these
    /// ids must stay as they are for each call to reach the intended COM method. ImgScanClass
    /// re-declares the same members with the same ids.
    /// </summary>
    [
        System.Runtime.InteropServices.ComImportAttribute(),
        System.Runtime.InteropServices.GuidAttribute("84926CA1-2941-101C-816F-0E6013114B7F"), 
        System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), 
        System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)
    ]
    public interface _DImgScan {
        [System.Runtime.InteropServices.DispIdAttribute(100)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int OpenScanner();
        
        /// <summary>
        /// FHidden only hides ShowScannerSetup from type-library browsers; managed callers can
        /// still invoke it through this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(101)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int ShowScannerSetup();
        
        [System.Runtime.InteropServices.DispIdAttribute(102)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int StartScan();
        
        [System.Runtime.InteropServices.DispIdAttribute(103)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int CloseScanner();
        
        [System.Runtime.InteropServices.DispIdAttribute(104)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ScannerAvailable();
        
        [System.Runtime.InteropServices.DispIdAttribute(105)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int ShowSelectScanner();
        
        [System.Runtime.InteropServices.DispIdAttribute(106)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int StopScan();
        
        [System.Runtime.InteropServices.DispIdAttribute(107)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int ResetScanner();
        
        /// <summary>
        /// Modal is optional and marshalled as a VARIANT, which is what UnmanagedType.Struct means
        /// on an object parameter. When a C# caller omits it, Type.Missing is sent, and the COM
        /// side sees a parameter that was not supplied.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(108)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int ShowScanNew([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Modal);
        
        /// <summary>
        /// Modal gets the same optional VARIANT handling as in ShowScanNew.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(109)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int ShowScanPage([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Modal);
        
        /// <summary>
        /// The title string crosses as a BSTR; a null string reference is marshalled as a null
        /// BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(110)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetExternalImageName([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string szImageTitle);
        
        /// <summary>
        /// The result comes back as a BSTR and is converted to a managed string by the marshaller.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(111)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetVersion();
        
        [System.Runtime.InteropServices.DispIdAttribute(112)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int ShowScanPreferences();
        
        /// <summary>
        /// Only the enum's underlying int crosses to COM. An ImageTypeConstants value outside the
        /// declared members is sent as is, with no check here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(115)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ScanLibCtl.CompTypeConstants GetPageTypeCompressionType(ScanLibCtl.ImageTypeConstants ImageType);
        
        [System.Runtime.InteropServices.DispIdAttribute(116)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ScanLibCtl.CompInfoConstants GetPageTypeCompressionInfo(ScanLibCtl.ImageTypeConstants ImageType);
        
        [System.Runtime.InteropServices.DispIdAttribute(117)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ScanLibCtl.CompPreferenceConstants GetCompressionPreference();
        
        /// <summary>
        /// The four enum arguments are sent as their underlying ints in this order. CompType is a
        /// CompTypeConstants, not a CompressionTypeConstants, and the two enums number similar
        /// choices differently. The short result is returned unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(118)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        short SetPageTypeCompressionOpts(ScanLibCtl.CompPreferenceConstants CompPref, ScanLibCtl.ImageTypeConstants ImageType, ScanLibCtl.CompTypeConstants CompType, ScanLibCtl.CompInfoConstants CompInfo);
        
        /// <summary>
        /// Hidden from type browsers like ShowScannerSetup; the name crosses as a BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(119)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetScannerName([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string szScannerName);
        
        /// <summary>
        /// -552 is the standard dispatch id for an ActiveX control's About box. Containers can find
        /// this method by that id without knowing its name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }
    
    /// <summary>
    /// COM-imported class whose Guid is the COM class id: `new ImgScanClass()` creates the COM
    /// object by that id, so the control must be registered on the machine. ComSourceInterfaces
    /// names _DImgScanEvents as the event source, written as a list ended by two null characters.
    /// ClassInterfaceType.None means no class interface is exposed; callers go through the listed
    /// interfaces or the extern members below.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("ScanLibCtl._DImgScanEvents\0\0")]
    [System.Runtime.InteropServices.GuidAttribute("84926CA0-2941-101C-816F-0E6013114B7F")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
    public class ImgScanClass : _DImgScan, ImgScan, _DImgScanEvents_Event {
        
        /// <summary>
        /// Extern members have no managed body. Each call is forwarded to the COM object under the
        /// same DispId it has on _DImgScan, so the ids here and there must agree.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(100)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int OpenScanner();
        
        [System.Runtime.InteropServices.DispIdAttribute(101)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ShowScannerSetup();
        
        [System.Runtime.InteropServices.DispIdAttribute(102)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int StartScan();
        
        [System.Runtime.InteropServices.DispIdAttribute(103)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CloseScanner();
        
        [System.Runtime.InteropServices.DispIdAttribute(104)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ScannerAvailable();
        
        [System.Runtime.InteropServices.DispIdAttribute(105)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ShowSelectScanner();
        
        [System.Runtime.InteropServices.DispIdAttribute(106)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int StopScan();
        
        [System.Runtime.InteropServices.DispIdAttribute(107)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ResetScanner();
        
        /// <summary>
        /// Modal is marshalled as an optional VARIANT, exactly as in _DImgScan.ShowScanNew; the
        /// attributes must match the interface declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(108)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ShowScanNew([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Modal);
        
        [System.Runtime.InteropServices.DispIdAttribute(109)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ShowScanPage([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Modal);
        
        [System.Runtime.InteropServices.DispIdAttribute(110)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetExternalImageName([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string szImageTitle);
        
        [System.Runtime.InteropServices.DispIdAttribute(111)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetVersion();
        
        [System.Runtime.InteropServices.DispIdAttribute(112)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ShowScanPreferences();
        
        [System.Runtime.InteropServices.DispIdAttribute(115)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern ScanLibCtl.CompTypeConstants GetPageTypeCompressionType(ScanLibCtl.ImageTypeConstants ImageType);
        
        [System.Runtime.InteropServices.DispIdAttribute(116)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern ScanLibCtl.CompInfoConstants GetPageTypeCompressionInfo(ScanLibCtl.ImageTypeConstants ImageType);
        
        [System.Runtime.InteropServices.DispIdAttribute(117)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern ScanLibCtl.CompPreferenceConstants GetCompressionPreference();
        
        /// <summary>
        /// Same enum-to-int marshalling and short result as the _DImgScan declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(118)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short SetPageTypeCompressionOpts(ScanLibCtl.CompPreferenceConstants CompPref, ScanLibCtl.ImageTypeConstants ImageType, ScanLibCtl.CompTypeConstants CompType, ScanLibCtl.CompInfoConstants CompInfo);
        
        [System.Runtime.InteropServices.DispIdAttribute(119)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetScannerName([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string szScannerName);
        
        /// <summary>
        /// Carries the standard About-box DispId -552, matching the interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        
        /// <summary>
        /// Extern events: add and remove have no managed body and are supplied by the runtime for
        /// this COM-imported class. The handler types are the delegates declared below, whose
        /// parameter lists match the _DImgScanEvents methods.
        /// </summary>
        public virtual extern event _DImgScanEvents_ScanStartedEventHandler ScanStarted;
        
        public virtual extern event _DImgScanEvents_ScanDoneEventHandler ScanDone;
        
        /// <summary>
        /// PageDone handlers receive the page number from the COM event unchanged.
        /// </summary>
        public virtual extern event _DImgScanEvents_PageDoneEventHandler PageDone;
        
        public virtual extern event _DImgScanEvents_ScanUIDoneEventHandler ScanUIDone;
    }
    
    /// <summary>
    /// Several members share a value: NoCompInfo, G31DModifiedHuffmanRBO, TIFFPackbitsInfo and
    /// LZWInfo are all 0. They compare equal, a switch cannot give them separate case labels, and
    /// ToString or Enum.GetName on 0 yields just one of those names. Code must not tell them apart
    /// by name.
    /// </summary>
    public enum CompInfoConstants {
        
        NoCompInfo = 0,
        
        G31DModifiedHuffman = 4096,
        
        G31DModifiedHuffmanRBO = 0,
        
        G31DFax = 6400,
        
        G31DFaxRBO = 2304,
        
        G42DFax = 4608,
        
        G42DFaxRBO = 512,
        
        TIFFPackbitsInfo = 0,
        
        LZWInfo = 0,
        
        JPEGLowLow = 11610,
        
        JPEGLowMed = 7740,
        
        JPEGLowHigh = 3870,
        
        JPEGMedLow = 27994,
        
        JPEGMedMed = 24124,
        
        JPEGMedHigh = 20254,
        
        /// <summary>
        /// JPEGHighLow, JPEGHighMed and JPEGHighHigh are negative ints, so a range check written as
        /// value &gt;= 0 excludes them.
        /// </summary>
        JPEGHighLow = -21158,
        
        JPEGHighMed = -25028,
        
        JPEGHighHigh = -28898,
    }
    
    /// <summary>
    /// Argument to SetPageTypeCompressionOpts and result of GetCompressionPreference; values run
    /// from 0 to 3 with no gaps.
    /// </summary>
    public enum CompPreferenceConstants {
        
        BestDisplay = 0,
        
        GoodDisplay = 1,
        
        SmallestFile = 2,
        
        CustomSettings = 3,
    }
    
    /// <summary>
    /// Used by GetPageTypeCompressionType and the CompType argument of SetPageTypeCompressionOpts.
    /// Its numbers differ from CompressionTypeConstants for similarly named choices:
    /// JPEGCompression is 8 here while JPEG is 6 there, and LZWCompression is 21 here while LZW is
    /// 7 there. Casting CompressionTypeConstants.LZW (7) to this type gives 7, which names no
    /// member here, so convert by member, not through int.
    /// </summary>
    public enum CompTypeConstants {
        
        Uncompressed = 0,
        
        CCITTGroup31D = 1,
        
        CCITTGroup42D = 2,
        
        TIFFPackbits = 4,
        
        JPEGCompression = 8,
        
        LZWCompression = 21,
    }
    
    /// <summary>
    /// Numbered 1 to 7 without gaps, so default(CompressionTypeConstants), which is 0, names no
    /// member.
    /// </summary>
    public enum CompressionTypeConstants {
        
        NoCompression = 1,
        
        CCITTGroup3_1d_Fax = 2,
        
        CCITTGroup3_1d_ModifiedHuffman = 3,
        
        PackedBits = 4,
        
        CCITTGroup4_2d_Fax = 5,
        
        JPEG = 6,
        
        LZW = 7,
    }
    
    /// <summary>
    /// The defined values are 1, 2, 3 and 6. (FileTypeConstants)4 compiles, but Enum.IsDefined
    /// reports false for it.
    /// </summary>
    public enum FileTypeConstants {
        
        TIFF = 1,
        
        AWD_MicrosoftFax = 2,
        
        BMP_Bitmap = 3,
        
        JPG_File = 6,
    }
    
    /// <summary>
    /// Argument type for the page-type compression calls. The same number can name different
    /// members here and in PageTypeConstants: 4 is ColorPal8Bit here but Color16Count there, and 5
    /// is TrueColor24bitRGB here but Color256Count there. Convert between the two by member, not by
    /// number.
    /// </summary>
    public enum ImageTypeConstants {
        
        BlackAndWhite1Bit = 1,
        
        Gray4Bit = 2,
        
        Gray8Bit = 3,
        
        ColorPal8Bit = 4,
        
        TrueColor24bitRGB = 5,
        
        ColorPal4Bit = 6,
    }
    
    /// <summary>
    /// Starts at 0, so an unassigned field of this type reads as CreateNewFile.
    /// </summary>
    public enum PageOptionConstants {
        
        CreateNewFile = 0,
        
        PromptToCreateNewFile = 1,
        
        AppendPages = 2,
        
        InsertPages = 3,
        
        OverwritePages = 4,
        
        PromptToOverwritePages = 5,
        
        OverwriteAllPages = 6,
    }
    
    /// <summary>
    /// Starts at 1, so the default value 0 names no member.
    /// </summary>
    public enum PageTypeConstants {
        
        BlackAndWhite = 1,
        
        Gray16Shades = 2,
        
        Gray256Shades = 3,
        
        Color16Count = 4,
        
        Color256Count = 5,
        
        TrueColor24bit = 6,
        
        HighColor24bit = 7,
    }
    
    /// <summary>
    /// Starts at 0, so the default value is DisplayOnly.
    /// </summary>
    public enum ScanToConstants {
        
        DisplayOnly = 0,
        
        DisplayAndFile = 1,
        
        FileOnly = 2,
        
        DisplayAndUseFileTemplate = 3,
        
        UseFileTemplateOnly = 4,
        
        FaxOnly = 5,
    }
    
    /// <summary>
    /// Managed sink that the provider advises on the COM connection point. It implements every
    /// _DImgScanEvents method, but the provider sets only one delegate per instance. The COM
    /// object's calls for the other three events still reach this sink and are dropped by the null
    /// checks below.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DImgScanEvents_SinkHelper : _DImgScanEvents {
        
        /// <summary>
        /// Delegate fields are public so the provider can fill in the one matching the event being
        /// subscribed, after Advise has returned.
        /// </summary>
        public _DImgScanEvents_ScanStartedEventHandler m_ScanStartedDelegate;
        
        public _DImgScanEvents_ScanDoneEventHandler m_ScanDoneDelegate;
        
        public _DImgScanEvents_PageDoneEventHandler m_PageDoneDelegate;
        
        public _DImgScanEvents_ScanUIDoneEventHandler m_ScanUIDoneDelegate;
        
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise; the provider passes it to Unadvise to end
        /// this sink's subscription. It stays 0 until Advise succeeds.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Starts with no cookie and no delegates; internal, so only code in this assembly can
        /// create a sink.
        /// </summary>
        internal _DImgScanEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ScanStartedDelegate = null;
            this.m_ScanDoneDelegate = null;
            this.m_PageDoneDelegate = null;
            this.m_ScanUIDoneDelegate = null;
        }
        
        /// <summary>
        /// Called by the COM object on every advised sink. The null check makes the call a no-op on
        /// sinks created for other events.
        /// </summary>
        public void ScanStarted() {
            if ((this.m_ScanStartedDelegate != null)) {
                this.m_ScanStartedDelegate();
            }
        }
        
        public void ScanDone() {
            if ((this.m_ScanDoneDelegate != null)) {
                this.m_ScanDoneDelegate();
            }
        }
        
        /// <summary>
        /// Forwards the page number unchanged. For example, a PageDone(3) call reaches every
        /// advised sink, and only sinks holding a PageDone delegate invoke it with 3.
        /// </summary>
        public void PageDone(int pageNumber) {
            if ((this.m_PageDoneDelegate != null)) {
                this.m_PageDoneDelegate(pageNumber);
            }
        }
        
        public void ScanUIDone() {
            if ((this.m_ScanUIDoneDelegate != null)) {
                this.m_ScanUIDoneDelegate();
            }
        }
    }
    
    /// <summary>
    /// ComVisible(false) keeps these delegate types out of what COM sees; they are used on the
    /// managed side by the sink and the events.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImgScanEvents_ScanStartedEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImgScanEvents_ScanDoneEventHandler();
    
    /// <summary>
    /// Takes the same int that _DImgScanEvents.PageDone receives.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImgScanEvents_PageDoneEventHandler(int PageNumber);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImgScanEvents_ScanUIDoneEventHandler();
    
    internal sealed partial class _DImgScanEvents_EventProvider : _DImgScanEvents_Event, System.IDisposable {
        
        /// <summary>
        /// The COM object viewed as a connection point container. The constructor sets it once, and
        /// Init uses it to find the event connection point. Every add and remove method takes a
        /// lock on the provider, which guards this field and the two below.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Sinks currently advised, one per added handler, in the order they were added. It is null
        /// before the first add and again after the last sink is removed; the next add recreates it
        /// through Init.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null until the first add, and reset to null, after its COM reference is released, when
        /// the last sink is removed. That reset is what makes the next add call Init again.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// The cast throws InvalidCastException if container does not implement
        /// IConnectionPointContainer, so a wrong object fails here rather than at the first add. No
        /// COM call is made yet.
        /// </summary>
        public _DImgScanEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Looks up the event connection point and starts an empty sink list. It is called under
        /// the lock, only when m_ConnectionPoint is null.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            // Interface id of the event source, built from a 16-byte array in the byte order that
            // the Guid(byte[]) constructor expects.
            System.Guid riid = new System.Guid(new byte[] {
                        162,
                        108,
                        146,
                        132,
                        65,
                        41,
                        28,
                        16,
                        129,
                        111,
                        14,
                        96,
                        19,
                        17,
                        75,
                        127});
            // The ComTypes declaration turns a failing HRESULT into an exception. If no connection
            // point exists for the id, the exception leaves m_ConnectionPoint null, so the next
            // add retries Init.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out tempConnectionPoint);
            this.m_ConnectionPoint = tempConnectionPoint;
            // A fresh list replaces any earlier one; Init is reached only when the connection
            // point was null.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Each handler gets its own sink and its own Advise call, so adding the same handler twice
        /// creates two subscriptions and it runs twice per event.
        /// </summary>
        public void add_ScanStarted(_DImgScanEvents_ScanStartedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    // The first add, or the first add after the last remove, finds the connection
                    // point.
                    this.Init();
                }
                _DImgScanEvents_SinkHelper adviseSink = new _DImgScanEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the sink to the COM object, which may call it from then on. The
                // delegate is set only afterwards, so an event arriving in between hits the null
                // check and is skipped. If Advise throws, the sink is never added to the list.
                this.m_ConnectionPoint.Advise(adviseSink, out cookie);
                adviseSink.m_dwCookie = cookie;
                adviseSink.m_ScanStartedDelegate = handler;
                // Recorded so a remove can find this sink by delegate and Unadvise it by cookie.
                this.m_aEventSinkHelpers.Add(adviseSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one subscription: the first sink, in add order, whose ScanStarted delegate
        /// equals handler. Sinks holding other events' delegates are skipped by the null check. If
        /// the list is null or nothing matches, nothing happens.
        /// </summary>
        public void remove_ScanStarted(_DImgScanEvents_ScanStartedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    // The count is read before removal. When a match is found, it equals 1 exactly
                    // when that sink is the only one left, counting sinks for all four events.
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        for (
                         ; (index < helperCount); 
                         index = (index + 1)) {
                            _DImgScanEvents_SinkHelper helper = ((_DImgScanEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            // Delegate.Equals compares target and method, so a new delegate built
                            // from the same method on the same object matches.
                            if (((helper.m_ScanStartedDelegate != null) 
                                        && helper.m_ScanStartedDelegate.Equals(handler))) {
                                // The sink leaves the list before Unadvise. The loop then breaks,
                                // so the shifted indices are never read.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The last sink is gone: release the connection point's COM
                                // reference and drop both fields, so a later add starts over
                                // through Init. Example: with sinks [ScanStarted s1, PageDone s2],
                                // remove_PageDone finds s2 while the count is 2 and keeps the
                                // connection. A later remove_ScanStarted finds s1 while the count
                                // is 1 and releases it.
                                if ((helperCount == 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Only one match is removed per call, so a handler added twice
                                // needs two removes.
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same steps as add_ScanStarted, with the handler stored in the sink's ScanDone slot.
        /// </summary>
        public void add_ScanDone(_DImgScanEvents_ScanDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DImgScanEvents_SinkHelper adviseSink = new _DImgScanEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(adviseSink, out cookie);
                adviseSink.m_dwCookie = cookie;
                adviseSink.m_ScanDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(adviseSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same search as remove_ScanStarted, matching on the ScanDone delegate. The list is
        /// shared, so removing the last ScanDone sink releases the connection only if no sinks for
        /// other events remain.
        /// </summary>
        public void remove_ScanDone(_DImgScanEvents_ScanDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        for (
                         ; (index < helperCount); 
                         index = (index + 1)) {
                            _DImgScanEvents_SinkHelper helper = ((_DImgScanEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((helper.m_ScanDoneDelegate != null) 
                                        && helper.m_ScanDoneDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((helperCount == 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same steps as add_ScanStarted, with the handler stored in the sink's PageDone slot.
        /// </summary>
        public void add_PageDone(_DImgScanEvents_PageDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DImgScanEvents_SinkHelper adviseSink = new _DImgScanEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(adviseSink, out cookie);
                adviseSink.m_dwCookie = cookie;
                adviseSink.m_PageDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(adviseSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matches on the PageDone delegate. A PageDone handler can only be removed here, because
        /// the other remove methods skip sinks whose own slot is null.
        /// </summary>
        public void remove_PageDone(_DImgScanEvents_PageDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        for (
                         ; (index < helperCount); 
                         index = (index + 1)) {
                            _DImgScanEvents_SinkHelper helper = ((_DImgScanEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((helper.m_PageDoneDelegate != null) 
                                        && helper.m_PageDoneDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((helperCount == 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same steps as add_ScanStarted, with the handler stored in the sink's ScanUIDone slot.
        /// </summary>
        public void add_ScanUIDone(_DImgScanEvents_ScanUIDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DImgScanEvents_SinkHelper adviseSink = new _DImgScanEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(adviseSink, out cookie);
                adviseSink.m_dwCookie = cookie;
                adviseSink.m_ScanUIDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(adviseSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same search and last-sink release as the other remove methods, matching on the
        /// ScanUIDone delegate.
        /// </summary>
        public void remove_ScanUIDone(_DImgScanEvents_ScanUIDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        for (
                         ; (index < helperCount); 
                         index = (index + 1)) {
                            _DImgScanEvents_SinkHelper helper = ((_DImgScanEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((helper.m_ScanUIDoneDelegate != null) 
                                        && helper.m_ScanUIDoneDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((helperCount == 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Finalizes the provider right away instead of leaving it to the garbage collector.
        /// </summary>
        public void Dispose() {
            // Looks up Object.Finalize through reflection and invokes it on this instance. Invoke
            // dispatches virtually, so if this type overrides Finalize, the override is what runs.
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            // Keeps the garbage collector from running the finalizer a second time after this
            // explicit run.
            System.GC.SuppressFinalize(this);
        }
    }
}
