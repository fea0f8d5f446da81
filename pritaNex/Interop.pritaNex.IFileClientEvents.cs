/*
 * Declares the COM dispatch interface through which a file client's event source calls back into
 * managed code, and a matching managed delegate for each of its methods so that .NET code can
 * subscribe to each callback as a separate event. The source calls each method by its DISPID
 * through IDispatch. Most methods receive a single int code, progress methods receive counts, and
 * listing and search methods receive a name with size and time values. Each delegate repeats its
 * method's parameter list and marshalling attributes, so a call can be forwarded to a handler
 * without any conversion.
 */
namespace pritaNex
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid must match the interface identifier that the event source advertises, or connecting
    /// the sink fails. Because the interface is IDispatch-only, calls arrive through Invoke and are
    /// matched by DispId rather than by vtable slot. Declaration order here is therefore
    /// irrelevant, but any change to a DispId value silently breaks the routing for that method.
    /// </summary>
    [ComImport, Guid("99466507-09B8-49D6-9BA5-9FE64D2081C0"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IFileClientEvents
    {
        /// <summary>
        /// MarshalAs Struct carries the value as a VARIANT. Since the parameter is ref but marked
        /// only In, a handler that assigns a new object to aValue does not pass that change back to
        /// the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xdb)]
        void OnBinaryMessage([In, MarshalAs(UnmanagedType.Struct)] ref object aValue);
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime means the runtime's COM layer supplies the
        /// body. PreserveSig passes the call through without HRESULT translation. aCode arrives as
        /// the raw integer the source sent.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xca)]
        void OnCloseStreamDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcc)]
        void OnCreateFolderDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcd)]
        void OnDeleteFileDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xce)]
        void OnDeleteFolderDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd0)]
        void OnDownloadDone([In] int aCode);
        /// <summary>
        /// The Lo/Hi pairs appear to carry a 64-bit value split into two 32-bit ints. On that
        /// reading, combine them as ((long)hi &lt;&lt; 32) | (uint)lo. For example, lo = -1 and hi
        /// = 1 give 0x1FFFFFFFF, which is 8589934591. Casting lo to long directly would sign-extend
        /// and corrupt the result.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd1)]
        void OnDownloadProgress([In] int aCountLo, [In] int aCountHi, [In] int aSizeLo, [In] int aSizeHi);
        /// <summary>
        /// The decimal DispId 210 equals 0xd2, which places it between its neighbours 0xd1 and
        /// 0xd3.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(210)]
        void OnFileSizeDone([In] int aCode, [In] int aSizeLo, [In] int aSizeHi);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd3)]
        void OnFileTimeDone([In] int aCode, [In] int aTimeLo, [In] int aTimeHi);
        /// <summary>
        /// The BStr marshalling turns the COM string into a managed string; the size and time each
        /// arrive as a low/high pair of ints.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd4)]
        void OnHaveFindFile([In, MarshalAs(UnmanagedType.BStr)] string aName, [In] int aSizeLo, [In] int aSizeHi, [In] int aTimeLo, [In] int aTimeHi);
        /// <summary>
        /// Without MarshalAs, a bool in a COM interop signature is marshalled as a VARIANT_BOOL,
        /// where true is -1 rather than 1.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd5)]
        void OnHaveListItem([In, MarshalAs(UnmanagedType.BStr)] string aName, [In] bool aFolder, [In] int aSizeLo, [In] int aSizeHi, [In] int aTimeLo, [In] int aTimeHi);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd6)]
        void OnListFolderDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd7)]
        void OnOpenStreamDone([In] int aCode);
        /// <summary>
        /// Unlike OnBinaryMessage, aBlock is In and Out. Whatever the handler leaves in aBlock,
        /// including a newly assigned object, is marshalled back to the caller as a VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd8)]
        void OnReadStreamDone([In] int aCode, [In, Out, MarshalAs(UnmanagedType.Struct)] ref object aBlock);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd9)]
        void OnRenameFileDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xda)]
        void OnRenameFolderDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xdd)]
        void OnSearchDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xde)]
        void OnSearchProgress([In] int aCount);
        /// <summary>
        /// OnStreamSizeDone and OnStreamPositionDone have the same shape: a code plus a low/high
        /// pair. Only their DispIds, 0xdf and 0xe0, tell them apart at call time.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xdf)]
        void OnStreamSizeDone([In] int aCode, [In] int aSizeLo, [In] int aSizeHi);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe0)]
        void OnStreamPositionDone([In] int aCode, [In] int aSizeLo, [In] int aSizeHi);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe1)]
        void OnSeekStreamDone([In] int aCode);
        /// <summary>
        /// These three session callbacks carry DispIds 0xcf, 0xcb and 0xc9, out of numeric order;
        /// this is harmless because dispatch is by id.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcf)]
        void OnSessionClosed([In] int aCode);
        /// <summary>
        /// OnSessionOpen is the only callback here with no parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcb)]
        void OnSessionOpen();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xc9)]
        void OnSessionRejected([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe2)]
        void OnUnzipDone([In] int aCode);
        /// <summary>
        /// File counts arrive as single ints, while byte counts and totals arrive as low/high
        /// pairs.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe3)]
        void OnUnzipProgress([In] int aFileCount, [In] int aFileTotal, [In] int aByteCountLo, [In] int aByteCountHi, [In] int aByteTotalLo, [In] int aByteTotalHi);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe4)]
        void OnUploadDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe5)]
        void OnUploadProgress([In] int aCountLo, [In] int aCountHi, [In] int aSizeLo, [In] int aSizeHi);
        /// <summary>
        /// The decimal DispId 230 equals 0xe6, continuing the sequence between 0xe5 and 0xe7.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(230)]
        void OnWriteStreamDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe7)]
        void OnZipDone([In] int aCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe8)]
        void OnZipProgress([In] int aFileCount, [In] int aFileTotal, [In] int aByteCountLo, [In] int aByteCountHi, [In] int aByteTotalLo, [In] int aByteTotalHi);
    }

    /// <summary>
    /// ComVisible(false) keeps these delegates out of the exported type library, so they serve only
    /// as managed handler types. Each one mirrors one interface method's signature, including its
    /// In, Out and MarshalAs attributes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IFileClientEvents_OnBinaryMessageEventHandler([In, MarshalAs(UnmanagedType.Struct)] ref object aValue);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnCloseStreamDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnCreateFolderDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnDeleteFileDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnDeleteFolderDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnDownloadDoneEventHandler([In] int aCode);

    /// <summary>
    /// Handlers for this delegate receive the count and size unsplit into low and high ints, so
    /// each handler must recombine the halves itself.
    /// </summary>
    [ComVisible(false)]
    public delegate void IFileClientEvents_OnDownloadProgressEventHandler([In] int aCountLo, [In] int aCountHi, [In] int aSizeLo, [In] int aSizeHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnFileSizeDoneEventHandler([In] int aCode, [In] int aSizeLo, [In] int aSizeHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnFileTimeDoneEventHandler([In] int aCode, [In] int aTimeLo, [In] int aTimeHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnHaveFindFileEventHandler([In, MarshalAs(UnmanagedType.BStr)] string aName, [In] int aSizeLo, [In] int aSizeHi, [In] int aTimeLo, [In] int aTimeHi);

    /// <summary>
    /// aFolder keeps the same VARIANT_BOOL marshalling as the matching interface method.
    /// </summary>
    [ComVisible(false)]
    public delegate void IFileClientEvents_OnHaveListItemEventHandler([In, MarshalAs(UnmanagedType.BStr)] string aName, [In] bool aFolder, [In] int aSizeLo, [In] int aSizeHi, [In] int aTimeLo, [In] int aTimeHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnListFolderDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnOpenStreamDoneEventHandler([In] int aCode);

    /// <summary>
    /// Because aBlock is a ref parameter, every handler attached to the same multicast delegate
    /// sees the value left by the previous handler. The caller receives the value left by the last
    /// handler.
    /// </summary>
    [ComVisible(false)]
    public delegate void IFileClientEvents_OnReadStreamDoneEventHandler([In] int aCode, [In, Out, MarshalAs(UnmanagedType.Struct)] ref object aBlock);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnRenameFileDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnRenameFolderDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnSearchDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnSearchProgressEventHandler([In] int aCount);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnSeekStreamDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnSessionClosedEventHandler([In] int aCode);

    /// <summary>
    /// A handler for this delegate takes no arguments, matching OnSessionOpen.
    /// </summary>
    [ComVisible(false)]
    public delegate void IFileClientEvents_OnSessionOpenEventHandler();

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnSessionRejectedEventHandler([In] int aCode);

    /// <summary>
    /// This delegate's parameter list is identical to that of
    /// IFileClientEvents_OnStreamSizeEventHandler's neighbour below. A handler method with this
    /// signature can therefore be attached to either event by mistake.
    /// </summary>
    [ComVisible(false)]
    public delegate void IFileClientEvents_OnStreamPositionDoneEventHandler([In] int aCode, [In] int aSizeLo, [In] int aSizeHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnStreamSizeDoneEventHandler([In] int aCode, [In] int aSizeLo, [In] int aSizeHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnUnzipDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnUnzipProgressEventHandler([In] int aFileCount, [In] int aFileTotal, [In] int aByteCountLo, [In] int aByteCountHi, [In] int aByteTotalLo, [In] int aByteTotalHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnUploadDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnUploadProgressEventHandler([In] int aCountLo, [In] int aCountHi, [In] int aSizeLo, [In] int aSizeHi);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnWriteStreamDoneEventHandler([In] int aCode);

    [ComVisible(false)]
    public delegate void IFileClientEvents_OnZipDoneEventHandler([In] int aCode);

    /// <summary>
    /// As with the interface method, the file counts are plain ints and the byte values are
    /// low/high pairs.
    /// </summary>
    [ComVisible(false)]
    public delegate void IFileClientEvents_OnZipProgressEventHandler([In] int aFileCount, [In] int aFileTotal, [In] int aByteCountLo, [In] int aByteCountHi, [In] int aByteTotalLo, [In] int aByteTotalHi);
}
