/*
 * Connects .NET delegates to the events of a COM object through a connection point. Each add_
 * method wraps the caller's handler in a new sink helper, advises that sink on one shared
 * connection point, and keeps the sink with its cookie in a list. The matching remove_ method
 * finds the first sink whose delegate for that event equals the handler, unadvises it and drops it
 * from the list. Sinks for every event share that list and that connection point, and all add_ and
 * remove_ calls lock the provider instance itself. The constructor must run first to supply the
 * container; the connection point is looked up lazily on the first add_ and released when the last
 * sink of any event is removed.
 */
[assembly: System.Reflection.AssemblyVersionAttribute("3.0.0.0")]
namespace pritaNex {
    internal sealed partial class IFileClientEvents_EventProvider : pritaNex.IFileClientEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Set only by the constructor. Init asks it for the connection point each time the
        /// provider has none, which includes after a remove_ has released the previous one.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Holds one sink helper per successful add_ call, in registration order, and every remove_
        /// searches it from the front. It is null before the first Init and again after the last
        /// sink is removed, in step with m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// The single connection point on which every sink is advised, whatever event the sink
        /// serves. The add_ methods test this field, not the list, to decide whether Init must run.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Looks up the connection point by interface id and starts a fresh, empty sink list. Every
        /// caller holds the monitor on this instance and calls Init only when m_ConnectionPoint is
        /// null, so a list that still holds sinks is never replaced.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // These 16 bytes form the interface id passed to FindConnectionPoint. Changing any
            // byte asks the container for a different connection point.
            System.Guid tmp = new System.Guid(new byte[] {
                        7,
                        101,
                        70,
                        153,
                        184,
                        9,
                        214,
                        73,
                        155,
                        165,
                        159,
                        230,
                        77,
                        32,
                        129,
                        192});
            // The ComTypes signature returns nothing, so a failing lookup surfaces as an
            // exception. It is thrown before either field below is assigned, which leaves the
            // provider unconnected, and it leaves the calling add_ method through that method's
            // finally.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(pCP));
            // The list is created only here, so the list and the connection point always come into
            // being together.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Registers a handler by giving it a sink of its own. N registrations, across all events,
        /// mean N sinks and N Advise calls on the one connection point. Adding the same handler
        /// twice yields two sinks, and each needs its own remove_ call.
        /// </summary>
        public void add_OnSessionRejected(pritaNex.IFileClientEvents_OnSessionRejectedEventHandler handler) {
            // Every add_ and remove_ method locks this same instance. Because of that, list
            // changes, Init and the final release never interleave between threads.
            System.Threading.Monitor.Enter(this);
            try {
                // Lazy setup: the first add_ of any event, or the first one after the last sink
                // was removed, finds the connection point and starts the list.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // The helper is the object handed to Advise as the sink. This method sets only two
                // things on it: its cookie and its session-rejected delegate.
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // Advise connects the sink and returns the cookie for this connection. If Advise
                // throws, the sink is never added to the list, so no remove_ can find it. The
                // connection point from Init stays set.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                // Kept on the sink so that remove_OnSessionRejected can pass exactly this
                // connection's cookie to Unadvise.
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnSessionRejectedDelegate = handler;
                // Appended at the end, so list order is registration order. That order decides
                // which of two equal handlers a remove_ finds first.
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                // Released in finally, so an exception from Init or Advise does not leave the
                // instance locked.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes at most one registration: the first sink, in registration order, whose
        /// session-rejected delegate equals handler. A handler that was never added, or a null
        /// handler, matches nothing, and the call returns with no change.
        /// </summary>
        public void remove_OnSessionRejected(pritaNex.IFileClientEvents_OnSessionRejectedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // The list is null before any add_ and after the last sink has been removed. In
                // both cases there is nothing to search.
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    // Count is read once, before the loop. The loop always stops right after a
                    // RemoveAt, so the shortened list is never indexed with the old count.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Delegate equality compares target and method, so a new delegate built
                        // from the same method on the same object matches the one that was added.
                        // A sink whose field for this event is null is passed over without calling
                        // Equals.
                        if (((sinkHelper.m_OnSessionRejectedDelegate != null) 
                                    && sinkHelper.m_OnSessionRejectedDelegate.Equals(handler))) {
                            // The sink leaves the list before Unadvise runs. If Unadvise throws,
                            // the sink stays out of the list and the exception propagates once the
                            // monitor is released.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // count is the size before removal. With 3 sinks, removing one leaves
                            // 2 and the connection point stays. With count 1 the list is now
                            // empty, and the code falls through to the release.
                            if ((count > 1)) {
                                break;
                            }
                            // Last sink gone: the runtime wrapper for the connection point is
                            // released, and both fields are nulled together. The next add_ of any
                            // event therefore runs Init again and gets a fresh connection point
                            // and a fresh list.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers the same way as add_OnSessionRejected, except that the new sink carries the
        /// close-stream-done delegate. If handler h is added twice, the list becomes [A(h), B(h)],
        /// and two remove_OnCloseStreamDone calls are needed to disconnect both.
        /// </summary>
        public void add_OnCloseStreamDone(pritaNex.IFileClientEvents_OnCloseStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // Init sets the connection point and the list together, and the remove_ methods
                // clear them together. Testing either field here would therefore give the same
                // answer.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // One Advise per registration. Each advised sink receives its own cookie from the
                // connection point, and that cookie is how the sinks are told apart later.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnCloseStreamDoneDelegate = handler;
                // The sink is added only after Advise has returned, so every sink in the list
                // holds a cookie that Unadvise can take.
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Continuing the example [A(h), B(h)]: the first call matches A at index 0 with count 2,
        /// unadvises A and keeps the connection point. The second call sees [B(h)] with count 1, so
        /// after unadvising B it also releases the connection point.
        /// </summary>
        public void remove_OnCloseStreamDone(pritaNex.IFileClientEvents_OnCloseStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    // The loop stops at the first match, so any later registration of an equal
                    // handler remains connected.
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnCloseStreamDoneDelegate != null) 
                                    && sinkHelper.m_OnCloseStreamDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Reached only when the list held exactly one sink before this
                            // removal. When nothing matches, the loop ends without getting here.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Sinks for all events share one list and one connection point. This add_ therefore counts
        /// toward the same total that decides when a remove_ method releases the connection point.
        /// </summary>
        public void add_OnSessionOpen(pritaNex.IFileClientEvents_OnSessionOpenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // After a full teardown by any remove_ method, this test finds null again and
                // rebuilds both fields through Init.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // If the connection point rejects the sink, the exception escapes before the list
                // changes. The list and the set of advised sinks stay in step.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // This method assigns only the session-open delegate on the new sink.
                eventSink.m_OnSessionOpenDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Searches every sink in the shared list, whichever add_ method created it, but compares
        /// only the session-open delegate field of each.
        /// </summary>
        public void remove_OnSessionOpen(pritaNex.IFileClientEvents_OnSessionOpenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    // Example: in the list [P, Q, R], R holds the handler. Indexes 0 and 1 fail
                    // the test, and index 2 matches. R is removed and unadvised, and because count
                    // was 3 the connection point stays.
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnSessionOpenDelegate != null) 
                                    && sinkHelper.m_OnSessionOpenDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // ReleaseComObject drops this runtime wrapper's reference to the COM
                            // connection point. The field is nulled right after, so nothing here
                            // reuses the released wrapper.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Takes the lock, makes sure Init has run, advises a new sink holding the
        /// create-folder-done handler, and records it. The monitor makes these steps atomic with
        /// respect to any other add_ or remove_ on this instance.
        /// </summary>
        public void add_OnCreateFolderDone(pritaNex.IFileClientEvents_OnCreateFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // The cookie from Advise is the only handle Unadvise accepts. Without it stored on
                // the sink, this connection could not be ended through this class.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnCreateFolderDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Sinks of different events count together. With one create-folder sink and one
        /// delete-file sink (count 2), removing the create-folder handler keeps the connection
        /// point for the other sink.
        /// </summary>
        public void remove_OnCreateFolderDone(pritaNex.IFileClientEvents_OnCreateFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    // index rises by one per visit. RemoveAt is always followed by break, so the
                    // shift that RemoveAt causes never makes the loop skip an element.
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnCreateFolderDoneDelegate != null) 
                                    && sinkHelper.m_OnCreateFolderDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Handlers are not checked for null or for an earlier registration. A null handler still
        /// gets a sink and an Advise, and remove_OnDeleteFileDone can never match that sink,
        /// because its test requires a non-null field.
        /// </summary>
        public void add_OnDeleteFileDone(pritaNex.IFileClientEvents_OnDeleteFileDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // The lock is held across this call into the COM object, so other add_ and remove_
                // calls on this instance wait until Advise returns.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnDeleteFileDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Continuing the mixed case from remove_OnCreateFolderDone: the delete-file sink is now
        /// alone with count 1. Removing it unadvises it, then releases the connection point and
        /// clears the list.
        /// </summary>
        public void remove_OnDeleteFileDone(pritaNex.IFileClientEvents_OnDeleteFileDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnDeleteFileDoneDelegate != null) 
                                    && sinkHelper.m_OnDeleteFileDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Any thread calling an add_ or remove_ on this instance waits at the monitor while
        /// another thread is inside one of them, including any Init run that thread triggers.
        /// </summary>
        public void add_OnDeleteFolderDone(pritaNex.IFileClientEvents_OnDeleteFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // Advise gets a fresh sink object on every call. Sinks are never reused between
                // registrations, even for the same handler.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnDeleteFolderDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Returns quietly when the list is null. A remove_ before any add_, or after the last sink
        /// was removed, changes nothing and does not call Init.
        /// </summary>
        public void remove_OnDeleteFolderDone(pritaNex.IFileClientEvents_OnDeleteFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnDeleteFolderDoneDelegate != null) 
                                    && sinkHelper.m_OnDeleteFolderDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Both fields are cleared here, under the same lock that every add_
                            // takes. An add_ on another thread therefore sees either the old pair
                            // or nulls, and never a mix.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The new sink stores the session-closed handler and its cookie. The list keeps the sink
        /// referenced for as long as it stays advised.
        /// </summary>
        public void add_OnSessionClosed(pritaNex.IFileClientEvents_OnSessionClosedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnSessionClosedDelegate = handler;
                // The list grows by one per successful add_, so its count always equals the number
                // of sinks this provider has advised and not yet unadvised.
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matching uses delegate equality, not the identity of the sink. Callers remove a
        /// registration by passing the same handler they added, not by holding the sink.
        /// </summary>
        public void remove_OnSessionClosed(pritaNex.IFileClientEvents_OnSessionClosedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnSessionClosedDelegate != null) 
                                    && sinkHelper.m_OnSessionClosedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Breaking here, with other sinks still registered, leaves
                            // m_ConnectionPoint set. The next add_ of any event skips Init and
                            // advises on the same connection point.
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registration is identical to the other add_ methods, except for which delegate field the
        /// sink carries: here, the download-done one.
        /// </summary>
        public void add_OnDownloadDone(pritaNex.IFileClientEvents_OnDownloadDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // Called after Init may already have run in this same call. If Advise then throws,
                // the connection point and the empty list from Init stay for the next add_.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnDownloadDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only the download-done field takes part in the match. A handler registered for a
        /// different event is not removed here, even if it is the same delegate.
        /// </summary>
        public void remove_OnDownloadDone(pritaNex.IFileClientEvents_OnDownloadDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnDownloadDoneDelegate != null) 
                                    && sinkHelper.m_OnDownloadDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // With count 4, for example, this break is taken and 3 sinks stay
                            // advised. Only a count of 1 reaches the release below.
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Progress handlers register the same way as completion handlers. Each add_ costs one
        /// Advise on the shared connection point, however often the event fires.
        /// </summary>
        public void add_OnDownloadProgress(pritaNex.IFileClientEvents_OnDownloadProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // The handler is stored on the sink exactly as given; no wrapper or copy is made
                // in this method.
                eventSink.m_OnDownloadProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// A progress handler can be removed while other registrations remain. The connection point
        /// is released only if this was the provider's last sink of any kind.
        /// </summary>
        public void remove_OnDownloadProgress(pritaNex.IFileClientEvents_OnDownloadProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnDownloadProgressDelegate != null) 
                                    && sinkHelper.m_OnDownloadProgressDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // The count tested just above was taken before RemoveAt, which is why
                            // 1, not 0, signals that the list has just become empty.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows the common add_ sequence: lock, Init if needed, create the sink, Advise, record
        /// the cookie and the file-size-done handler, append to the list, unlock.
        /// </summary>
        public void add_OnFileSizeDone(pritaNex.IFileClientEvents_OnFileSizeDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                // The cookie is stored before the sink joins the list, so any remove_ that later
                // finds this sink can unadvise it.
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnFileSizeDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Example with two equal file-size handlers, then one other sink: [F1, F2, X]. One call
        /// removes F1 and leaves [F2, X]. A second call removes F2 with count 2, so X keeps the
        /// connection point alive.
        /// </summary>
        public void remove_OnFileSizeDone(pritaNex.IFileClientEvents_OnFileSizeDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // The null check comes first, so Equals is never called on a missing
                        // delegate.
                        if (((sinkHelper.m_OnFileSizeDoneDelegate != null) 
                                    && sinkHelper.m_OnFileSizeDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Reached only after the sink list has become empty, so no advised
                            // sink remains on the connection point being released.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one more sink to the shared list, this time carrying the file-time-done handler.
        /// Nothing about existing sinks changes.
        /// </summary>
        public void add_OnFileTimeDone(pritaNex.IFileClientEvents_OnFileTimeDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // Every sink on the list was advised on the same connection point instance, so
                // every cookie belongs to it until that connection point is released.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnFileTimeDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The loop visits sinks from index 0 upward and acts on the first match only. A miss costs
        /// one delegate comparison per sink that has this field set.
        /// </summary>
        public void remove_OnFileTimeDone(pritaNex.IFileClientEvents_OnFileTimeDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnFileTimeDoneDelegate != null) 
                                    && sinkHelper.m_OnFileTimeDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // After this release, any later remove_ finds a null list and returns
                            // at once, until an add_ rebuilds the state.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a have-find-file handler. Like every add_, it may be the call that creates the
        /// connection point and list, or it may reuse them.
        /// </summary>
        public void add_OnHaveFindFile(pritaNex.IFileClientEvents_OnHaveFindFileEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // The connection point decides the cookie value. This class only stores it and
                // never interprets it.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnHaveFindFileDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Finds and disconnects the first sink whose have-find-file delegate equals handler. Sinks
        /// of other events and later duplicates are left untouched.
        /// </summary>
        public void remove_OnHaveFindFile(pritaNex.IFileClientEvents_OnHaveFindFileEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnHaveFindFileDelegate != null) 
                                    && sinkHelper.m_OnHaveFindFileDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Sinks remain, so the connection point and list are kept as they are.
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a have-list-item handler through its own sink. The lock on this instance
        /// covers everything from the Init check to the list append.
        /// </summary>
        public void add_OnHaveListItem(pritaNex.IFileClientEvents_OnHaveListItemEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // If this call throws, the finally below still releases the monitor, and the list
                // keeps only the sinks from earlier successful calls.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnHaveListItemDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same search as the other remove_ methods, keyed on the have-list-item delegate. A
        /// handler removed twice is a no-op the second time, unless it was also added twice.
        /// </summary>
        public void remove_OnHaveListItem(pritaNex.IFileClientEvents_OnHaveListItemEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnHaveListItemDelegate != null) 
                                    && sinkHelper.m_OnHaveListItemDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // The list is emptied by setting it to null rather than clearing it,
                            // so the next add_ must run Init before it can append.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a list-folder-done handler. The sink it creates counts toward the shared total
        /// that decides when the connection point is released.
        /// </summary>
        public void add_OnListFolderDone(pritaNex.IFileClientEvents_OnListFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // Advise is made on whatever connection point is current, whether Init just
                // created it or an earlier add_ did.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnListFolderDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Example: the list [L, M] holds one list-folder-done sink L and one sink M of another
        /// event. Removing L's handler: count 2, match at index 0, L is unadvised, the list becomes
        /// [M], and the connection point stays.
        /// </summary>
        public void remove_OnListFolderDone(pritaNex.IFileClientEvents_OnListFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnListFolderDoneDelegate != null) 
                                    && sinkHelper.m_OnListFolderDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // A full teardown happens here only when this list-folder-done sink
                            // was the provider's sole remaining sink.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an open-stream-done handler. Because every add_ creates its own sink, calling
        /// several add_ methods with one delegate object gives several independent sinks.
        /// </summary>
        public void add_OnOpenStreamDone(pritaNex.IFileClientEvents_OnOpenStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Of the new sink's delegate fields, only the open-stream-done one is set by this
                // method.
                eventSink.m_OnOpenStreamDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes a single open-stream-done registration. An equal handler that was added under a
        /// different event is left alone, because only this event's field is compared.
        /// </summary>
        public void remove_OnOpenStreamDone(pritaNex.IFileClientEvents_OnOpenStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnOpenStreamDoneDelegate != null) 
                                    && sinkHelper.m_OnOpenStreamDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // The size before removal decides this: greater than 1 means at least
                            // one sink is still in the list.
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a read-stream-done handler on the shared connection point, creating it first
        /// if no sinks exist.
        /// </summary>
        public void add_OnReadStreamDone(pritaNex.IFileClientEvents_OnReadStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnReadStreamDoneDelegate = handler;
                // The list order set here is the order in which remove_OnReadStreamDone will try
                // equal handlers.
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// If the handler is found, this unadvises exactly the connection that add_OnReadStreamDone
        /// made for it, using the cookie stored on that sink.
        /// </summary>
        public void remove_OnReadStreamDone(pritaNex.IFileClientEvents_OnReadStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnReadStreamDoneDelegate != null) 
                                    && sinkHelper.m_OnReadStreamDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Releasing here and then nulling the field keeps the invariant that a
                            // non-null m_ConnectionPoint always comes with a non-null list.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a rename-file-done handler. The caller must keep this provider alive, and
        /// eventually remove the handler or dispose, for the sink to be disconnected.
        /// </summary>
        public void add_OnRenameFileDone(pritaNex.IFileClientEvents_OnRenameFileDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // Advise runs inside the lock, so no remove_ on another thread can release the
                // connection point while this call uses it.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnRenameFileDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Finds the first matching rename-file-done sink. Not finding one is not an error: the
        /// loop ends and the finally releases the monitor.
        /// </summary>
        public void remove_OnRenameFileDone(pritaNex.IFileClientEvents_OnRenameFileDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnRenameFileDoneDelegate != null) 
                                    && sinkHelper.m_OnRenameFileDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Only the count of sinks still in the list decides the release; the
                            // event a sink served plays no part.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a rename-folder-done handler. As in the other add_ methods, a failed Init or
        /// Advise leaves the list unchanged and releases the lock.
        /// </summary>
        public void add_OnRenameFolderDone(pritaNex.IFileClientEvents_OnRenameFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Setting the delegate after Advise means the sink joins the list fully filled in:
                // cookie and handler are both set before the append.
                eventSink.m_OnRenameFolderDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Undoes one add_OnRenameFolderDone. Unadvise receives the cookie recorded when that
        /// particular sink was advised.
        /// </summary>
        public void remove_OnRenameFolderDone(pritaNex.IFileClientEvents_OnRenameFolderDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnRenameFolderDoneDelegate != null) 
                                    && sinkHelper.m_OnRenameFolderDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // The same teardown as in every remove_: the COM wrapper is released,
                            // then both fields are cleared under the lock.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a search-done handler. Nothing links it to a search-progress registration;
        /// each has its own sink and cookie.
        /// </summary>
        public void add_OnSearchDone(pritaNex.IFileClientEvents_OnSearchDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Assigns the search-done field only, so remove_OnSearchProgress cannot match this
                // sink through its own field.
                eventSink.m_OnSearchDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one search-done registration. Example with a single sink in the list: count is
        /// 1, so the sink is unadvised and the whole connection is then torn down.
        /// </summary>
        public void remove_OnSearchDone(pritaNex.IFileClientEvents_OnSearchDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnSearchDoneDelegate != null) 
                                    && sinkHelper.m_OnSearchDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // After this, m_ConnectionPoint is null, and the next add_OnSearchDone
                            // or any other add_ calls Init.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a search-progress handler through a dedicated sink, advised on the connection
        /// point shared by every event.
        /// </summary>
        public void add_OnSearchProgress(pritaNex.IFileClientEvents_OnSearchProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                // The cookie returned by Advise becomes the sink's identity for Unadvise, since
                // the list holds no other key.
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnSearchProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Searches for the first sink whose search-progress delegate equals handler. Removing it
        /// does not affect a search-done registration made with the same delegate.
        /// </summary>
        public void remove_OnSearchProgress(pritaNex.IFileClientEvents_OnSearchProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnSearchProgressDelegate != null) 
                                    && sinkHelper.m_OnSearchProgressDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // The last sink was just unadvised, so the connection point no longer
                            // has any sink from this provider when it is released.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a stream-size-done handler. Each call adds exactly one entry to
        /// m_aEventSinkHelpers when it succeeds.
        /// </summary>
        public void add_OnStreamSizeDone(pritaNex.IFileClientEvents_OnStreamSizeDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // The stream-size-done field is the one remove_OnStreamSizeDone later reads to
                // find this sink.
                eventSink.m_OnStreamSizeDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first equal stream-size-done registration. With count 2, the match is
        /// removed and the break keeps the remaining sink connected.
        /// </summary>
        public void remove_OnStreamSizeDone(pritaNex.IFileClientEvents_OnStreamSizeDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnStreamSizeDoneDelegate != null) 
                                    && sinkHelper.m_OnStreamSizeDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Runs only on the last-sink path, after that sink has already been
                            // unadvised.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a stream-position-done handler, sharing the lock, the list and the connection
        /// point with every other event on this provider.
        /// </summary>
        public void add_OnStreamPositionDone(pritaNex.IFileClientEvents_OnStreamPositionDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                // If the connection point cannot accept another sink, the exception leaves here
                // before the append, so the count stays accurate.
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                eventSink.m_OnStreamPositionDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matches on the stream-position-done field. If handler equals two registered sinks, only
        /// the one added earlier is removed by this call.
        /// </summary>
        public void remove_OnStreamPositionDone(pritaNex.IFileClientEvents_OnStreamPositionDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnStreamPositionDoneDelegate != null) 
                                    && sinkHelper.m_OnStreamPositionDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Because the release happens under the lock, no concurrent add_ can
                            // be mid-Advise on this wrapper when it is released.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a seek-stream-done handler. This sink is independent of any stream-size or
        /// stream-position registration.
        /// </summary>
        public void add_OnSeekStreamDone(pritaNex.IFileClientEvents_OnSeekStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Only the seek-stream-done field is set, so this sink matches only in
                // remove_OnSeekStreamDone.
                eventSink.m_OnSeekStreamDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first equal seek-stream-done registration. Example: [S, T, U], with U
        /// matching and count 3; U is unadvised and the list keeps S and T.
        /// </summary>
        public void remove_OnSeekStreamDone(pritaNex.IFileClientEvents_OnSeekStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnSeekStreamDoneDelegate != null) 
                                    && sinkHelper.m_OnSeekStreamDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Reached with count 1 only, meaning the provider's last sink of any
                            // event has just been disconnected.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an unzip-done handler. Like the other completion and progress events, it gets
        /// its own sink and its own cookie.
        /// </summary>
        public void add_OnUnzipDone(pritaNex.IFileClientEvents_OnUnzipDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // The unzip-done field carries the handler; the cookie was already stored just
                // before it.
                eventSink.m_OnUnzipDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one unzip-done registration. The connection point outlives this call whenever
        /// any other sink, of any event, is still in the list.
        /// </summary>
        public void remove_OnUnzipDone(pritaNex.IFileClientEvents_OnUnzipDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnUnzipDoneDelegate != null) 
                                    && sinkHelper.m_OnUnzipDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Releasing and nulling here means the provider holds no reference to
                            // the connection point until the next Init.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an unzip-progress handler. Each add_ must be paired with one remove_ of an
        /// equal handler for that sink to be unadvised.
        /// </summary>
        public void add_OnUnzipProgress(pritaNex.IFileClientEvents_OnUnzipProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Only the unzip-progress delegate is recorded on this sink.
                eventSink.m_OnUnzipProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first matching unzip-progress sink. Example: if the handler was never added,
        /// each sink is checked and no Unadvise is made.
        /// </summary>
        public void remove_OnUnzipProgress(pritaNex.IFileClientEvents_OnUnzipProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnUnzipProgressDelegate != null) 
                                    && sinkHelper.m_OnUnzipProgressDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Teardown path for an empty list: both fields end up null.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an upload-done handler, creating the connection point and list on first use.
        /// </summary>
        public void add_OnUploadDone(pritaNex.IFileClientEvents_OnUploadDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // The upload-done field is what remove_OnUploadDone compares against the handler
                // it is given.
                eventSink.m_OnUploadDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one upload-done registration, found by delegate equality, then unadvises it with
        /// its stored cookie.
        /// </summary>
        public void remove_OnUploadDone(pritaNex.IFileClientEvents_OnUploadDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnUploadDoneDelegate != null) 
                                    && sinkHelper.m_OnUploadDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // The provider returns to its unconnected starting state: no
                            // connection point and no list.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an upload-progress handler. Rapid progress callbacks do not add sinks; only
        /// add_ calls do.
        /// </summary>
        public void add_OnUploadProgress(pritaNex.IFileClientEvents_OnUploadProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // The handler is stored on the sink only after Advise has succeeded, so a sink
                // that failed Advise never holds it.
                eventSink.m_OnUploadProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first equal upload-progress sink. If other registrations remain, the count
        /// test keeps the connection point.
        /// </summary>
        public void remove_OnUploadProgress(pritaNex.IFileClientEvents_OnUploadProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnUploadProgressDelegate != null) 
                                    && sinkHelper.m_OnUploadProgressDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Only the sole remaining sink's removal gets here; earlier removals
                            // exit through the break above.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a write-stream-done handler. Registration succeeds or fails as a whole: the
        /// list is appended only after Advise returns.
        /// </summary>
        public void add_OnWriteStreamDone(pritaNex.IFileClientEvents_OnWriteStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Sets the write-stream-done field, the one remove_OnWriteStreamDone later
                // compares against.
                eventSink.m_OnWriteStreamDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one write-stream-done registration. The search and the teardown run under the
        /// same lock that the add_ methods take.
        /// </summary>
        public void remove_OnWriteStreamDone(pritaNex.IFileClientEvents_OnWriteStreamDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnWriteStreamDoneDelegate != null) 
                                    && sinkHelper.m_OnWriteStreamDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Released only once no sinks remain, so this is the last use of this
                            // connection point wrapper by the provider.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a zip-done handler on the shared connection point, running Init first if this
        /// is the first sink.
        /// </summary>
        public void add_OnZipDone(pritaNex.IFileClientEvents_OnZipDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Zip-done is the only delegate this method stores on the sink.
                eventSink.m_OnZipDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first zip-done sink equal to handler. A sink that was already removed is no
        /// longer in the list and cannot be matched again.
        /// </summary>
        public void remove_OnZipDone(pritaNex.IFileClientEvents_OnZipDoneEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnZipDoneDelegate != null) 
                                    && sinkHelper.m_OnZipDoneDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // The list held exactly one sink before this call, and it has now been
                            // unadvised, so everything is torn down.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a zip-progress handler. Its sink is counted with all the others when a remove_
        /// decides whether to release.
        /// </summary>
        public void add_OnZipProgress(pritaNex.IFileClientEvents_OnZipProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // Only the zip-progress field receives the handler here.
                eventSink.m_OnZipProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one zip-progress registration. With count 5, for example, the match is removed,
        /// the break is taken, and four sinks stay connected.
        /// </summary>
        public void remove_OnZipProgress(pritaNex.IFileClientEvents_OnZipProgressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnZipProgressDelegate != null) 
                                    && sinkHelper.m_OnZipProgressDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // Last-sink teardown, reached only when count was 1.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a binary-message handler through its own sink. This is the last of the add_
        /// methods, and all of them share Init, the lock and the list.
        /// </summary>
        public void add_OnBinaryMessage(pritaNex.IFileClientEvents_OnBinaryMessageEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                pritaNex.IFileClientEvents_SinkHelper eventSink = new pritaNex.IFileClientEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSink, out cookie);
                eventSink.m_dwCookie = cookie;
                // The binary-message field is the one this sink is matched on at removal.
                eventSink.m_OnBinaryMessageDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first binary-message sink equal to handler, following the same count rule as
        /// every other remove_ method.
        /// </summary>
        public void remove_OnBinaryMessage(pritaNex.IFileClientEvents_OnBinaryMessageEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int index = 0;
                    int count = this.m_aEventSinkHelpers.Count;
                    for (; (index < count); index = (index + 1)) {
                        pritaNex.IFileClientEvents_SinkHelper sinkHelper = ((pritaNex.IFileClientEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_OnBinaryMessageDelegate != null) 
                                    && sinkHelper.m_OnBinaryMessageDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            // After this, no sink from this provider is advised, and the COM
                            // connection point reference is given up.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only stores the container, cast to IConnectionPointContainer. An object that does not
        /// support that interface makes the cast throw here. No connection point is looked up until
        /// the first add_ call.
        /// </summary>
        public IFileClientEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Unlike the add_ and remove_ methods, Dispose takes no monitor on this instance itself;
        /// it hands the remaining sinks to ReleaseSinks.
        /// </summary>
        public void Dispose() {
            // The finalizer's work is done here. SuppressFinalize then keeps the runtime from
            // doing it a second time for this object.
            this.ReleaseSinks();
            System.GC.SuppressFinalize(this);
        }
    }
}
