/*
 * Exposes the callbacks of the COM source interface IFileClientEvents as ordinary .NET events and
 * tears down the COM connection when the provider goes away. IFileClientEvents_Event declares the
 * events, and its ComEventInterface attribute names IFileClientEvents_EventProvider as the type
 * the runtime uses when a handler is added or removed through the interface. The provider
 * implements each event explicitly and forwards it to its add_ and remove_ methods. For teardown,
 * the finalizer calls ReleaseSinks. Under a lock on the provider, ReleaseSinks unadvises each sink
 * helper by its cookie, releases the connection point and clears both fields, so a later call
 * finds nothing left to do.
 */
namespace pritaNex
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The .NET event face of IFileClientEvents, which the event provider implements: one event per
    /// member of the sink interface, each with the delegate of the same name.
    /// </summary>
    [ComEventInterface(typeof(IFileClientEvents), typeof(IFileClientEvents_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface IFileClientEvents_Event
    {
        /// <summary>
        /// Each event's delegate type carries the signature of the matching sink callback. A client
        /// that subscribes through a reference of this interface type reaches the provider named in
        /// the attribute, not the COM object itself, which is why the interface is hidden and not
        /// COM-visible.
        /// </summary>
        event IFileClientEvents_OnBinaryMessageEventHandler OnBinaryMessage;
        event IFileClientEvents_OnCloseStreamDoneEventHandler OnCloseStreamDone;
        event IFileClientEvents_OnCreateFolderDoneEventHandler OnCreateFolderDone;
        event IFileClientEvents_OnDeleteFileDoneEventHandler OnDeleteFileDone;
        event IFileClientEvents_OnDeleteFolderDoneEventHandler OnDeleteFolderDone;
        event IFileClientEvents_OnDownloadDoneEventHandler OnDownloadDone;
        event IFileClientEvents_OnDownloadProgressEventHandler OnDownloadProgress;
        event IFileClientEvents_OnFileSizeDoneEventHandler OnFileSizeDone;
        event IFileClientEvents_OnFileTimeDoneEventHandler OnFileTimeDone;
        event IFileClientEvents_OnHaveFindFileEventHandler OnHaveFindFile;
        event IFileClientEvents_OnHaveListItemEventHandler OnHaveListItem;
        event IFileClientEvents_OnListFolderDoneEventHandler OnListFolderDone;
        event IFileClientEvents_OnOpenStreamDoneEventHandler OnOpenStreamDone;
        event IFileClientEvents_OnReadStreamDoneEventHandler OnReadStreamDone;
        event IFileClientEvents_OnRenameFileDoneEventHandler OnRenameFileDone;
        event IFileClientEvents_OnRenameFolderDoneEventHandler OnRenameFolderDone;
        event IFileClientEvents_OnSearchDoneEventHandler OnSearchDone;
        event IFileClientEvents_OnSearchProgressEventHandler OnSearchProgress;
        event IFileClientEvents_OnSeekStreamDoneEventHandler OnSeekStreamDone;
        event IFileClientEvents_OnSessionClosedEventHandler OnSessionClosed;
        event IFileClientEvents_OnSessionOpenEventHandler OnSessionOpen;
        event IFileClientEvents_OnSessionRejectedEventHandler OnSessionRejected;
        event IFileClientEvents_OnStreamPositionDoneEventHandler OnStreamPositionDone;
        event IFileClientEvents_OnStreamSizeDoneEventHandler OnStreamSizeDone;
        event IFileClientEvents_OnUnzipDoneEventHandler OnUnzipDone;
        event IFileClientEvents_OnUnzipProgressEventHandler OnUnzipProgress;
        event IFileClientEvents_OnUploadDoneEventHandler OnUploadDone;
        event IFileClientEvents_OnUploadProgressEventHandler OnUploadProgress;
        event IFileClientEvents_OnWriteStreamDoneEventHandler OnWriteStreamDone;
        event IFileClientEvents_OnZipDoneEventHandler OnZipDone;
        event IFileClientEvents_OnZipProgressEventHandler OnZipProgress;
    }

    /// <summary>
    /// The provider's add_/remove_ methods are plain methods in C#; these accessors join them to the
    /// interface's events.
    /// </summary>
    internal sealed partial class IFileClientEvents_EventProvider
    {
        /// <summary>
        /// Explicit implementations can only be reached through an IFileClientEvents_Event
        /// reference. No accessor keeps any state of its own: each passes the delegate straight to
        /// add_ or remove_, so adding the same handler twice makes two add_ calls, and anything
        /// done with duplicates or null is decided there.
        /// </summary>
        event IFileClientEvents_OnBinaryMessageEventHandler IFileClientEvents_Event.OnBinaryMessage { add { add_OnBinaryMessage(value); } remove { remove_OnBinaryMessage(value); } }
        event IFileClientEvents_OnCloseStreamDoneEventHandler IFileClientEvents_Event.OnCloseStreamDone { add { add_OnCloseStreamDone(value); } remove { remove_OnCloseStreamDone(value); } }
        event IFileClientEvents_OnCreateFolderDoneEventHandler IFileClientEvents_Event.OnCreateFolderDone { add { add_OnCreateFolderDone(value); } remove { remove_OnCreateFolderDone(value); } }
        event IFileClientEvents_OnDeleteFileDoneEventHandler IFileClientEvents_Event.OnDeleteFileDone { add { add_OnDeleteFileDone(value); } remove { remove_OnDeleteFileDone(value); } }
        event IFileClientEvents_OnDeleteFolderDoneEventHandler IFileClientEvents_Event.OnDeleteFolderDone { add { add_OnDeleteFolderDone(value); } remove { remove_OnDeleteFolderDone(value); } }
        event IFileClientEvents_OnDownloadDoneEventHandler IFileClientEvents_Event.OnDownloadDone { add { add_OnDownloadDone(value); } remove { remove_OnDownloadDone(value); } }
        event IFileClientEvents_OnDownloadProgressEventHandler IFileClientEvents_Event.OnDownloadProgress { add { add_OnDownloadProgress(value); } remove { remove_OnDownloadProgress(value); } }
        event IFileClientEvents_OnFileSizeDoneEventHandler IFileClientEvents_Event.OnFileSizeDone { add { add_OnFileSizeDone(value); } remove { remove_OnFileSizeDone(value); } }
        event IFileClientEvents_OnFileTimeDoneEventHandler IFileClientEvents_Event.OnFileTimeDone { add { add_OnFileTimeDone(value); } remove { remove_OnFileTimeDone(value); } }
        event IFileClientEvents_OnHaveFindFileEventHandler IFileClientEvents_Event.OnHaveFindFile { add { add_OnHaveFindFile(value); } remove { remove_OnHaveFindFile(value); } }
        event IFileClientEvents_OnHaveListItemEventHandler IFileClientEvents_Event.OnHaveListItem { add { add_OnHaveListItem(value); } remove { remove_OnHaveListItem(value); } }
        event IFileClientEvents_OnListFolderDoneEventHandler IFileClientEvents_Event.OnListFolderDone { add { add_OnListFolderDone(value); } remove { remove_OnListFolderDone(value); } }
        event IFileClientEvents_OnOpenStreamDoneEventHandler IFileClientEvents_Event.OnOpenStreamDone { add { add_OnOpenStreamDone(value); } remove { remove_OnOpenStreamDone(value); } }
        event IFileClientEvents_OnReadStreamDoneEventHandler IFileClientEvents_Event.OnReadStreamDone { add { add_OnReadStreamDone(value); } remove { remove_OnReadStreamDone(value); } }
        event IFileClientEvents_OnRenameFileDoneEventHandler IFileClientEvents_Event.OnRenameFileDone { add { add_OnRenameFileDone(value); } remove { remove_OnRenameFileDone(value); } }
        event IFileClientEvents_OnRenameFolderDoneEventHandler IFileClientEvents_Event.OnRenameFolderDone { add { add_OnRenameFolderDone(value); } remove { remove_OnRenameFolderDone(value); } }
        event IFileClientEvents_OnSearchDoneEventHandler IFileClientEvents_Event.OnSearchDone { add { add_OnSearchDone(value); } remove { remove_OnSearchDone(value); } }
        event IFileClientEvents_OnSearchProgressEventHandler IFileClientEvents_Event.OnSearchProgress { add { add_OnSearchProgress(value); } remove { remove_OnSearchProgress(value); } }
        event IFileClientEvents_OnSeekStreamDoneEventHandler IFileClientEvents_Event.OnSeekStreamDone { add { add_OnSeekStreamDone(value); } remove { remove_OnSeekStreamDone(value); } }
        /// <summary>
        /// The session events follow the same forwarding pattern as the operation events around
        /// them. Changing one event means keeping its delegate type, its interface declaration and
        /// its add_ and remove_ pair in step.
        /// </summary>
        event IFileClientEvents_OnSessionClosedEventHandler IFileClientEvents_Event.OnSessionClosed { add { add_OnSessionClosed(value); } remove { remove_OnSessionClosed(value); } }
        event IFileClientEvents_OnSessionOpenEventHandler IFileClientEvents_Event.OnSessionOpen { add { add_OnSessionOpen(value); } remove { remove_OnSessionOpen(value); } }
        event IFileClientEvents_OnSessionRejectedEventHandler IFileClientEvents_Event.OnSessionRejected { add { add_OnSessionRejected(value); } remove { remove_OnSessionRejected(value); } }
        event IFileClientEvents_OnStreamPositionDoneEventHandler IFileClientEvents_Event.OnStreamPositionDone { add { add_OnStreamPositionDone(value); } remove { remove_OnStreamPositionDone(value); } }
        event IFileClientEvents_OnStreamSizeDoneEventHandler IFileClientEvents_Event.OnStreamSizeDone { add { add_OnStreamSizeDone(value); } remove { remove_OnStreamSizeDone(value); } }
        event IFileClientEvents_OnUnzipDoneEventHandler IFileClientEvents_Event.OnUnzipDone { add { add_OnUnzipDone(value); } remove { remove_OnUnzipDone(value); } }
        event IFileClientEvents_OnUnzipProgressEventHandler IFileClientEvents_Event.OnUnzipProgress { add { add_OnUnzipProgress(value); } remove { remove_OnUnzipProgress(value); } }
        event IFileClientEvents_OnUploadDoneEventHandler IFileClientEvents_Event.OnUploadDone { add { add_OnUploadDone(value); } remove { remove_OnUploadDone(value); } }
        event IFileClientEvents_OnUploadProgressEventHandler IFileClientEvents_Event.OnUploadProgress { add { add_OnUploadProgress(value); } remove { remove_OnUploadProgress(value); } }
        event IFileClientEvents_OnWriteStreamDoneEventHandler IFileClientEvents_Event.OnWriteStreamDone { add { add_OnWriteStreamDone(value); } remove { remove_OnWriteStreamDone(value); } }
        event IFileClientEvents_OnZipDoneEventHandler IFileClientEvents_Event.OnZipDone { add { add_OnZipDone(value); } remove { remove_OnZipDone(value); } }
        /// <summary>
        /// This is the last accessor. The interface declares thirty-one events and this class
        /// implements thirty-one, one for each. An event added to the interface without an accessor
        /// here stops the class from compiling.
        /// </summary>
        event IFileClientEvents_OnZipProgressEventHandler IFileClientEvents_Event.OnZipProgress { add { add_OnZipProgress(value); } remove { remove_OnZipProgress(value); } }

        /// <summary>
        /// The finalizer's work, which Dispose runs early: every sink still advised is unadvised and
        /// the connection point released.
        /// </summary>
        ~IFileClientEvents_EventProvider() {
            // ReleaseSinks does its own locking and catches its own exceptions, so the finalizer
            // needs neither. This matters because an exception that escapes a finalizer ends the
            // process.
            this.ReleaseSinks();
        }

        /// <summary>
        /// Repeat calls are safe because the first successful pass sets m_ConnectionPoint to null
        /// and later passes skip the whole body. A provider that never got a connection point also
        /// skips it, so finalizing one that never connected does nothing.
        /// </summary>
        private void ReleaseSinks() {
            // The lock is taken on the provider instance before the try, so the finally releases
            // it only if Enter succeeded. It keeps another thread from changing the connection
            // point or the helper list while the loop walks them.
            System.Threading.Monitor.Enter(this);
            try {
                // The connection point is tested first because both Unadvise and the release need
                // it; the helper list is not tested on its own before the loop.
                if ((this.m_ConnectionPoint != null)) {
                    foreach (pritaNex.IFileClientEvents_SinkHelper sinkHelper in this.m_aEventSinkHelpers) {
                        // Each helper keeps the cookie under which its connection is known, and
                        // Unadvise uses it to break that one connection. With two advised helpers
                        // there are two Unadvise calls, one per cookie, before anything is
                        // released.
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                    }
                    // The release comes only after the loop, because every Unadvise call above
                    // goes through this same connection point. ReleaseComObject lowers the runtime
                    // callable wrapper's reference count rather than waiting for garbage
                    // collection to do it.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    // Clearing both fields marks teardown as done. It also drops the provider's
                    // references to the helpers and to the released wrapper.
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception) {
            }
            finally {
                // Any exception from Unadvise, from the release or from walking the list ends up
                // in the empty catch above. Unadvise calls not yet made are then never made, and
                // the fields keep their values because the clearing lines were not reached. The
                // lock is still released here in every case.
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
