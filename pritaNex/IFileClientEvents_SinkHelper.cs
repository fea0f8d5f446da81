/*
 * Receives event calls through the IFileClientEvents interface and relays each one to a matching
 * public delegate field, so .NET code can observe those events by setting the fields. Every event
 * method follows the same path: it reads its own field, and if that field is non-null it invokes
 * it with the arguments exactly as received and in the same order. If the field is null, the event
 * is dropped and the method just returns. The delegate fields and m_dwCookie are the only state;
 * the constructor clears all of them, and code holding the instance can set or replace any field
 * at any time.
 */
#pragma warning disable CS1591

namespace pritaNex
{
    /// <summary>
    /// FHidden marks the type as hidden in a type library, so type browsers do not list it.
    /// ClassInterfaceType.None on the next line stops COM interop from generating a class
    /// interface, so COM callers reach the object only through the interfaces it implements, here
    /// IFileClientEvents.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IFileClientEvents_SinkHelper : IFileClientEvents
    {
        
        /// <summary>
        /// There is one delegate field per event. Each field holds a single delegate reference, so
        /// assigning replaces the previous handler. Combining with += or Delegate.Combine instead
        /// builds a multicast delegate whose targets all run, in order, on each event.
        /// </summary>
        public IFileClientEvents_OnSessionRejectedEventHandler m_OnSessionRejectedDelegate;
        
        public IFileClientEvents_OnCloseStreamDoneEventHandler m_OnCloseStreamDoneDelegate;
        
        public IFileClientEvents_OnSessionOpenEventHandler m_OnSessionOpenDelegate;
        
        public IFileClientEvents_OnCreateFolderDoneEventHandler m_OnCreateFolderDoneDelegate;
        
        public IFileClientEvents_OnDeleteFileDoneEventHandler m_OnDeleteFileDoneDelegate;
        
        public IFileClientEvents_OnDeleteFolderDoneEventHandler m_OnDeleteFolderDoneDelegate;
        
        public IFileClientEvents_OnSessionClosedEventHandler m_OnSessionClosedDelegate;
        
        public IFileClientEvents_OnDownloadDoneEventHandler m_OnDownloadDoneDelegate;
        
        public IFileClientEvents_OnDownloadProgressEventHandler m_OnDownloadProgressDelegate;
        
        public IFileClientEvents_OnFileSizeDoneEventHandler m_OnFileSizeDoneDelegate;
        
        public IFileClientEvents_OnFileTimeDoneEventHandler m_OnFileTimeDoneDelegate;
        
        public IFileClientEvents_OnHaveFindFileEventHandler m_OnHaveFindFileDelegate;
        
        public IFileClientEvents_OnHaveListItemEventHandler m_OnHaveListItemDelegate;
        
        public IFileClientEvents_OnListFolderDoneEventHandler m_OnListFolderDoneDelegate;
        
        public IFileClientEvents_OnOpenStreamDoneEventHandler m_OnOpenStreamDoneDelegate;
        
        public IFileClientEvents_OnReadStreamDoneEventHandler m_OnReadStreamDoneDelegate;
        
        public IFileClientEvents_OnRenameFileDoneEventHandler m_OnRenameFileDoneDelegate;
        
        public IFileClientEvents_OnRenameFolderDoneEventHandler m_OnRenameFolderDoneDelegate;
        
        public IFileClientEvents_OnSearchDoneEventHandler m_OnSearchDoneDelegate;
        
        public IFileClientEvents_OnSearchProgressEventHandler m_OnSearchProgressDelegate;
        
        public IFileClientEvents_OnStreamSizeDoneEventHandler m_OnStreamSizeDoneDelegate;
        
        public IFileClientEvents_OnStreamPositionDoneEventHandler m_OnStreamPositionDoneDelegate;
        
        public IFileClientEvents_OnSeekStreamDoneEventHandler m_OnSeekStreamDoneDelegate;
        
        public IFileClientEvents_OnUnzipDoneEventHandler m_OnUnzipDoneDelegate;
        
        public IFileClientEvents_OnUnzipProgressEventHandler m_OnUnzipProgressDelegate;
        
        public IFileClientEvents_OnUploadDoneEventHandler m_OnUploadDoneDelegate;
        
        public IFileClientEvents_OnUploadProgressEventHandler m_OnUploadProgressDelegate;
        
        public IFileClientEvents_OnWriteStreamDoneEventHandler m_OnWriteStreamDoneDelegate;
        
        public IFileClientEvents_OnZipDoneEventHandler m_OnZipDoneDelegate;
        
        public IFileClientEvents_OnZipProgressEventHandler m_OnZipProgressDelegate;
        
        public IFileClientEvents_OnBinaryMessageEventHandler m_OnBinaryMessageDelegate;
        
        /// <summary>
        /// Starts at zero in the constructor. This class only stores the value and never reads it,
        /// so its meaning is set by whoever assigns it.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Every event method below follows this shape. The null check is what makes an unset
        /// handler harmless. An exception thrown by the delegate is not caught here and propagates
        /// out to the caller of the event method.
        /// </summary>
        public void OnSessionRejected(int a)
        {
            if ((this.m_OnSessionRejectedDelegate != null))
            {
                this.m_OnSessionRejectedDelegate(a);
                return;
            }
        }
        
        public void OnCloseStreamDone(int a)
        {
            if ((this.m_OnCloseStreamDoneDelegate != null))
            {
                this.m_OnCloseStreamDoneDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// This is the only event without arguments, so the delegate is invoked with none.
        /// </summary>
        public void OnSessionOpen()
        {
            if ((this.m_OnSessionOpenDelegate != null))
            {
                this.m_OnSessionOpenDelegate();
                return;
            }
        }
        
        public void OnCreateFolderDone(int a)
        {
            if ((this.m_OnCreateFolderDoneDelegate != null))
            {
                this.m_OnCreateFolderDoneDelegate(a);
                return;
            }
        }
        
        public void OnDeleteFileDone(int a)
        {
            if ((this.m_OnDeleteFileDoneDelegate != null))
            {
                this.m_OnDeleteFileDoneDelegate(a);
                return;
            }
        }
        
        public void OnDeleteFolderDone(int a)
        {
            if ((this.m_OnDeleteFolderDoneDelegate != null))
            {
                this.m_OnDeleteFolderDoneDelegate(a);
                return;
            }
        }
        
        public void OnSessionClosed(int a)
        {
            if ((this.m_OnSessionClosedDelegate != null))
            {
                this.m_OnSessionClosedDelegate(a);
                return;
            }
        }
        
        public void OnDownloadDone(int a)
        {
            if ((this.m_OnDownloadDoneDelegate != null))
            {
                this.m_OnDownloadDoneDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// The four integers are passed on by position, with no conversion. A handler must read
        /// them in the same order as a, b, c, d, because nothing here renames or combines them.
        /// </summary>
        public void OnDownloadProgress(int a, int b, int c, int d)
        {
            if ((this.m_OnDownloadProgressDelegate != null))
            {
                this.m_OnDownloadProgressDelegate(a, b, c, d);
                return;
            }
        }
        
        /// <summary>
        /// The three integers go to the handler unchanged. Any relation between them is left to the
        /// handler to interpret.
        /// </summary>
        public void OnFileSizeDone(int a, int b, int c)
        {
            if ((this.m_OnFileSizeDoneDelegate != null))
            {
                this.m_OnFileSizeDoneDelegate(a, b, c);
                return;
            }
        }
        
        public void OnFileTimeDone(int a, int b, int c)
        {
            if ((this.m_OnFileTimeDoneDelegate != null))
            {
                this.m_OnFileTimeDoneDelegate(a, b, c);
                return;
            }
        }
        
        /// <summary>
        /// The string reference is handed on as received, so a null string reaches the handler as
        /// null. The four integers follow it in their original order.
        /// </summary>
        public void OnHaveFindFile(string a, int b, int c, int d, int e)
        {
            if ((this.m_OnHaveFindFileDelegate != null))
            {
                this.m_OnHaveFindFileDelegate(a, b, c, d, e);
                return;
            }
        }
        
        /// <summary>
        /// The bool sits between the string and the four integers and is passed on in that
        /// position. Handler signatures must match this exact order: string, bool, int, int, int,
        /// int.
        /// </summary>
        public void OnHaveListItem(string a, bool b, int c, int d, int e, int f)
        {
            if ((this.m_OnHaveListItemDelegate != null))
            {
                this.m_OnHaveListItemDelegate(a, b, c, d, e, f);
                return;
            }
        }
        
        public void OnListFolderDone(int a)
        {
            if ((this.m_OnListFolderDoneDelegate != null))
            {
                this.m_OnListFolderDoneDelegate(a);
                return;
            }
        }
        
        public void OnOpenStreamDone(int a)
        {
            if ((this.m_OnOpenStreamDoneDelegate != null))
            {
                this.m_OnOpenStreamDoneDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// b is passed to the delegate by reference. If the handler assigns a new object to it, the
        /// assignment writes through to this method's ref parameter and so back to the caller of
        /// OnReadStreamDone. With no handler set, b is left exactly as it came in.
        /// </summary>
        public void OnReadStreamDone(int a, ref object b)
        {
            if ((this.m_OnReadStreamDoneDelegate != null))
            {
                this.m_OnReadStreamDoneDelegate(a, ref b);
                return;
            }
        }
        
        public void OnRenameFileDone(int a)
        {
            if ((this.m_OnRenameFileDoneDelegate != null))
            {
                this.m_OnRenameFileDoneDelegate(a);
                return;
            }
        }
        
        public void OnRenameFolderDone(int a)
        {
            if ((this.m_OnRenameFolderDoneDelegate != null))
            {
                this.m_OnRenameFolderDoneDelegate(a);
                return;
            }
        }
        
        public void OnSearchDone(int a)
        {
            if ((this.m_OnSearchDoneDelegate != null))
            {
                this.m_OnSearchDoneDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// Unlike the other progress events, this one carries a single integer.
        /// </summary>
        public void OnSearchProgress(int a)
        {
            if ((this.m_OnSearchProgressDelegate != null))
            {
                this.m_OnSearchProgressDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// The shape matches OnFileSizeDone: three integers passed straight through. The two events
        /// differ only in which delegate field they read.
        /// </summary>
        public void OnStreamSizeDone(int a, int b, int c)
        {
            if ((this.m_OnStreamSizeDoneDelegate != null))
            {
                this.m_OnStreamSizeDoneDelegate(a, b, c);
                return;
            }
        }
        
        public void OnStreamPositionDone(int a, int b, int c)
        {
            if ((this.m_OnStreamPositionDoneDelegate != null))
            {
                this.m_OnStreamPositionDoneDelegate(a, b, c);
                return;
            }
        }
        
        public void OnSeekStreamDone(int a)
        {
            if ((this.m_OnSeekStreamDoneDelegate != null))
            {
                this.m_OnSeekStreamDoneDelegate(a);
                return;
            }
        }
        
        public void OnUnzipDone(int a)
        {
            if ((this.m_OnUnzipDoneDelegate != null))
            {
                this.m_OnUnzipDoneDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// Six integers are forwarded in order; OnZipProgress below has the same parameter list.
        /// </summary>
        public void OnUnzipProgress(int a, int b, int c, int d, int e, int f)
        {
            if ((this.m_OnUnzipProgressDelegate != null))
            {
                this.m_OnUnzipProgressDelegate(a, b, c, d, e, f);
                return;
            }
        }
        
        public void OnUploadDone(int a)
        {
            if ((this.m_OnUploadDoneDelegate != null))
            {
                this.m_OnUploadDoneDelegate(a);
                return;
            }
        }
        
        public void OnUploadProgress(int a, int b, int c, int d)
        {
            if ((this.m_OnUploadProgressDelegate != null))
            {
                this.m_OnUploadProgressDelegate(a, b, c, d);
                return;
            }
        }
        
        public void OnWriteStreamDone(int a)
        {
            if ((this.m_OnWriteStreamDoneDelegate != null))
            {
                this.m_OnWriteStreamDoneDelegate(a);
                return;
            }
        }
        
        public void OnZipDone(int a)
        {
            if ((this.m_OnZipDoneDelegate != null))
            {
                this.m_OnZipDoneDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// This is the same six-integer pass-through as OnUnzipProgress, but through its own field,
        /// so assigning one handler never affects the other.
        /// </summary>
        public void OnZipProgress(int a, int b, int c, int d, int e, int f)
        {
            if ((this.m_OnZipProgressDelegate != null))
            {
                this.m_OnZipProgressDelegate(a, b, c, d, e, f);
                return;
            }
        }
        
        /// <summary>
        /// The single argument is a ref object, so a handler may replace it, and the caller then
        /// sees the replacement. When m_OnBinaryMessageDelegate is null, a is returned untouched.
        /// </summary>
        public void OnBinaryMessage(ref object a)
        {
            if ((this.m_OnBinaryMessageDelegate != null))
            {
                this.m_OnBinaryMessageDelegate(ref a);
                return;
            }
        }
        
        /// <summary>
        /// Because the constructor is internal, only code in this assembly can create a sink.
        /// Outside code can still assign the public fields of an instance it is given.
        /// </summary>
        internal IFileClientEvents_SinkHelper()
        {
            // Every field is set explicitly, even though a new object already starts with nulls
            // and zero. After construction, no event reaches any handler until a field is
            // assigned, and the cookie reads 0.
            this.m_dwCookie = 0;
            this.m_OnSessionRejectedDelegate = null;
            this.m_OnCloseStreamDoneDelegate = null;
            this.m_OnSessionOpenDelegate = null;
            this.m_OnCreateFolderDoneDelegate = null;
            this.m_OnDeleteFileDoneDelegate = null;
            this.m_OnDeleteFolderDoneDelegate = null;
            this.m_OnSessionClosedDelegate = null;
            this.m_OnDownloadDoneDelegate = null;
            this.m_OnDownloadProgressDelegate = null;
            this.m_OnFileSizeDoneDelegate = null;
            this.m_OnFileTimeDoneDelegate = null;
            this.m_OnHaveFindFileDelegate = null;
            this.m_OnHaveListItemDelegate = null;
            this.m_OnListFolderDoneDelegate = null;
            this.m_OnOpenStreamDoneDelegate = null;
            this.m_OnReadStreamDoneDelegate = null;
            this.m_OnRenameFileDoneDelegate = null;
            this.m_OnRenameFolderDoneDelegate = null;
            this.m_OnSearchDoneDelegate = null;
            this.m_OnSearchProgressDelegate = null;
            this.m_OnStreamSizeDoneDelegate = null;
            this.m_OnStreamPositionDoneDelegate = null;
            this.m_OnSeekStreamDoneDelegate = null;
            this.m_OnUnzipDoneDelegate = null;
            this.m_OnUnzipProgressDelegate = null;
            this.m_OnUploadDoneDelegate = null;
            this.m_OnUploadProgressDelegate = null;
            this.m_OnWriteStreamDoneDelegate = null;
            this.m_OnZipDoneDelegate = null;
            this.m_OnZipProgressDelegate = null;
            this.m_OnBinaryMessageDelegate = null;
        }
    }
}
