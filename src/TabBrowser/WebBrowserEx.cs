/*
 * Extends the WinForms WebBrowser with the browser's BeforeNavigate2, NewWindow3 and NavigateError
 * COM events and with back and forward history menus. CreateSink connects a
 * WebBrowserExtendedEvents sink to the ActiveX instance; its callbacks call the protected On
 * methods, which raise .NET events carrying a Cancel flag and write that flag back so subscribers
 * can stop a navigation or a new window. The first Navigated event creates the ExHtmlHistory used
 * by the history features. ShowHistoryList fills a reused ten-item menu from that history and
 * records its entries and direction, which the click handler turns into a relative offset for
 * TravelTo.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Drawing;
using Browser.Properties;

namespace TabBrowser
{
    public class WebBrowserEx : WebBrowser
    {
        private TabBrowserPage owner;
        /// <summary>
        /// Connection made in CreateSink and undone in DetachSink; null while no extended sink is
        /// attached.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        private WebBrowserExtendedEvents events;

        /// <summary>
        /// Stays null until the first Navigated event; the history members show nothing or return
        /// null before then.
        /// </summary>
        private ExHtmlHistory history = null;

        //Extra
        private TravelLogEntry[] travelLog;
        /// <summary>
        /// Ten menu items created once and reused on every ShowHistoryList; their count is also the
        /// most entries asked of the history.
        /// </summary>
        private ToolStripMenuItem[] tsmiHistory;
        private ContextMenuStrip ctxHistoryList;
        /// <summary>
        /// Direction of the list last shown; the click handler takes the sign of its travel offset
        /// from it.
        /// </summary>
        private bool travelLogIsBack = false;

        public WebBrowserEx(TabBrowserPage _owner)
        {
            owner = _owner;

            //スクリプトエラーを表示しない
            ScriptErrorsSuppressed = true;
            //遷移イベントのフック
            Navigated += new WebBrowserNavigatedEventHandler(WebBrowserEx_Navigated);
            //ヒストリーリストを作る
            initializeCtxHistory();
        }

        /// <summary>
        /// HTMLドキュメント遷移したときに、操作用のHistoryオブジェクトを取得する
        /// </summary>
        private void WebBrowserEx_Navigated(object sender, WebBrowserNavigatedEventArgs e)
        {
            try
            {
                // The history is built on the first navigation and kept for later ones. If its
                // constructor throws AccessViolationException, history stays null and the next
                // Navigated tries again; other exception types are not caught here.
                if (this.history == null)
                {
                    this.history = new ExHtmlHistory(this);
                }
            }
            catch (System.AccessViolationException err)
            {
                System.Diagnostics.Debug.Write(err.Message + " \n" + err.Source);
            }
        }

        /// <summary>
        /// 親に当たるTabBrowserPageへの参照
        /// </summary>
        public TabBrowserPage OwnerTabPage
        {
            get { return owner; }
        }

        protected override void CreateSink()
        {
            // The base sink is created first so the standard WebBrowser events keep working; the
            // extended sink is then connected on DWebBrowserEvents2 beside it.
            base.CreateSink();
            this.events = new WebBrowserExtendedEvents(this);
            this.cookie = new AxHost.ConnectionPointCookie(
                this.ActiveXInstance, this.events, typeof(DWebBrowserEvents2));
        }

        protected override void DetachSink()
        {
            // Disconnects before the base detaches, and clears cookie so a repeated detach does
            // not disconnect twice.
            if (this.cookie != null)
            {
                this.cookie.Disconnect();
                this.cookie = null;
            }

            base.DetachSink();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The ImageList and the menu were created by initializeCtxHistory, so they are
                // disposed here with the control.
                ctxHistoryList.ImageList.Dispose();
                ctxHistoryList.Dispose();
            }
            base.Dispose(disposing);
        }

        protected override void WndProc(ref Message m)
        {
            // Left and right button-down messages, and the two other listed messages, go to
            // default window processing and skip the WebBrowser's own WndProc; every other message
            // takes the normal path.
            if (m.Msg == 513)   //WM_LBUTTONDOWN
            {
                base.DefWndProc(ref m);
            }
            else if (m.Msg == 516)  //WM_RBUTTONDOWN
            {
                base.DefWndProc(ref m);
            }
            else if (m.Msg == 33)
            {
                base.DefWndProc(ref m);
            }
            else if (m.Msg == 519)
            {
                base.DefWndProc(ref m);
            }
            else
            {
                base.WndProc(ref m);
            }
        }

        //------------------------------------------------------------------------------------------------
        //対ExHtmlHistory
        public ExHtmlHistory History { get { return this.history; } }

        /// <summary>
        /// ヒストリーリストを作る
        /// </summary>
        private void initializeCtxHistory()
        {
            // Image 0 is the back icon and image 1 the forward icon; ShowHistoryList picks between
            // them by these indexes.
            ctxHistoryList = new ContextMenuStrip();
            ctxHistoryList.ImageList = new ImageList();
            ctxHistoryList.ImageList.Images.Add(Resources.ico_back);
            ctxHistoryList.ImageList.Images.Add(Resources.ico_forward);

            // Ten slots; ShowHistoryList asks EnumEntries for at most this many entries, so its
            // results always fit the array.
            tsmiHistory = new ToolStripMenuItem[10];

            // One handler serves every item and finds the clicked item by its position in the
            // menu.
            ctxHistoryList.ItemClicked += new ToolStripItemClickedEventHandler(ctxHistoryList_ItemClicked);

            for (int ac = 0; ac < tsmiHistory.Length; ac++)
            {
                tsmiHistory[ac] = new ToolStripMenuItem();

                tsmiHistory[ac].Name = ac.ToString();

                tsmiHistory[ac].ImageIndex = 0;
                tsmiHistory[ac].Height = 16;
            }
        }

        /// <summary>
        /// ヒストリーリストの項目クリック時、その位置へ遷移する
        /// </summary>
        private void ctxHistoryList_ItemClicked(Object sender, ToolStripItemClickedEventArgs e)
        {
            // Items are added in travelLog order, so the menu position is also the travelLog
            // index.
            int index = ctxHistoryList.Items.IndexOf(e.ClickedItem);

            System.Diagnostics.Debug.WriteLine("Clicked Item :\n" + travelLog[index].Title + "\n" + travelLog[index].Url);
            // Position 0 is one step away, hence index + 1, and the list direction gives the sign.
            // E.g. the third back item (index 2) gives -3; the first forward item gives +1.
            this.History.TravelTo((index + 1) * (travelLogIsBack ? -1 : 1));
        }

        /// <summary>
        /// 遷移ログメニューリスト表示
        /// </summary>
        /// <param name="globalLocation">遷移ログメニューリスト表示位置</param>
        /// <param name="isBackHistory">メニューリスト区分</param>
        public void ShowHistoryList(Point globalLocation, bool isBackHistory)
        {
            // Before the first navigation there is no history, so no menu is shown.
            if (this.History == null)
                return;

            // Entries are fetched again on every call so the menu follows the current log.
            this.travelLog = this.History.EnumEntries(
                isBackHistory ? TLENUMF.TLEF_RELATIVE_BACK : TLENUMF.TLEF_RELATIVE_FORE,
                tsmiHistory.Length);

            // Stored with travelLog so a later click is read against the list that was shown.
            this.travelLogIsBack = isBackHistory;

            // A null result (failure or nothing to enumerate) or an empty one leaves the menu
            // unshown and its old items in place.
            if (this.travelLog != null && this.travelLog.Length > 0)
            {
                // Only this call's entries are listed; slots left over from a longer earlier list
                // are removed.
                this.ctxHistoryList.Items.Clear();

                for (int a = 0; a < this.travelLog.Length; ++a)
                {
                    this.tsmiHistory[a].ImageIndex = isBackHistory ? 0 : 1;
                    this.tsmiHistory[a].Text = this.travelLog[a].Title;
                    this.ctxHistoryList.Items.Add(this.tsmiHistory[a]);
                }

                //ヒストリーを表示
                this.ctxHistoryList.Show(globalLocation);
            }
        }

        /// <summary>
        /// 戻る遷移ログ取得
        /// </summary>
        public TravelLogEntry[] GetBrowserBackHistory
        {
            // Each read enumerates the log anew, up to 10 back entries, and gives null before the
            // first navigation or when enumeration fails.
            get { return this.History == null ? null : this.History.EnumEntries(TLENUMF.TLEF_RELATIVE_BACK, 10); }
        }

        /// <summary>
        /// 進む遷移ログ取得
        /// </summary>
        public TravelLogEntry[] GetBrowserForwardHistory
        {
            // Same as the back list, for up to 10 forward entries.
            get { return this.History == null ? null : this.History.EnumEntries(TLENUMF.TLEF_RELATIVE_FORE, 10); }
        }
        //------------------------------------------------------------------------------------------------
        [ComImport, Guid("34A715A0-6587-11D0-924A-0020AFC7AC4D"), TypeLibType(TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
        public interface DWebBrowserEvents2
        {
            /// <summary>
            /// The dispatch ids bind these methods to the browser's event interface; events with
            /// other ids have no method here.
            /// </summary>
            [DispId(250)]
            void BeforeNavigate2(
                [In, MarshalAs(UnmanagedType.IDispatch)] object pDisp,
                [In] ref object URL,
                [In] ref object flags,
                [In] ref object targetFrameName,
                [In] ref object postData,
                [In] ref object headers,
                [In, Out] ref bool cancel);

            [DispId(273)]
            void NewWindow3(
                [In, MarshalAs(UnmanagedType.IDispatch)] object pDisp,
                [In, Out] ref bool cancel,
                [In] ref object flags,
                [In] ref object URLContext,
                [In] ref object URL);

            [DispId(271)]
            void NavigateError(
                [In, MarshalAs(UnmanagedType.IDispatch)] object pDisp,
                [In] ref object URL,
                [In] ref object frame,
                [In] ref object statusCode,
                [In, Out] ref bool cancel);
        }

        /// <summary>
        /// Sink object handed to the connection point; it keeps the owning control and forwards
        /// each callback to that control's matching On method. StandardOleMarshalObject gives the
        /// callbacks standard COM marshaling.
        /// </summary>
        private class WebBrowserExtendedEvents : StandardOleMarshalObject, DWebBrowserEvents2
        {
            private WebBrowserEx exBrowser_;

            public WebBrowserExtendedEvents(WebBrowserEx exBrowser)
            {
                exBrowser_ = exBrowser;
            }

            public void BeforeNavigate2(
              object pDisp,
              ref object URL,
              ref object flags,
              ref object targetFrameName,
              ref object postData,
              ref object headers,
              ref bool cancel)
            {
                // The variant arguments are cast to string, and the subscriber's decision is
                // written back through cancel.
                exBrowser_.OnBeforeNavigate((string)URL, (string)targetFrameName, out cancel);
            }

            public void NewWindow3(
              object pDisp,
              ref bool cancel,
              ref object flags,
              ref object URLContext,
              ref object URL)
            {
                // Only the target URL is forwarded; flags and URLContext are not passed on.
                exBrowser_.OnBeforeNewWindow((string)URL, out cancel);
            }

            public void NavigateError(
              object pDisp,
              ref object url,
              ref object frame,
              ref object statusCode,
              ref bool cancel)
            {
                // statusCode arrives as a variant holding an integer and is unboxed as int.
                exBrowser_.OnNavigateError((string)url, (string)frame, (int)statusCode, out cancel);
            }
        }

        //------------------------------------------------------------------------------------------------
        /// <summary>
        /// 新規WebBrowserウィンドウを開こうとしたとき発生する
        /// </summary>
        public event EventHandler BeforeNewWindow;

        /// <summary>
        /// リンクのクリック時にナビゲートしようとしたときに発生する
        /// </summary>
        public event EventHandler BeforeNavigate;

        /// <summary>
        /// ナビゲーションエラーが発生したときに発生する
        /// </summary>
        public event EventHandler NavigateError;

        /// <summary>
        /// BeforeNewWindowイベントが発生時に発生する
        /// </summary>
        /// <param name="url">URL文（http://～）</param>
        /// <param name="cancel">キャンセルするかどうか</param>
        protected void OnBeforeNewWindow(string url, out bool cancel)
        {
            // The delegate is copied first so the null check and the call use the same value.
            // Subscribers receive the args as EventArgs and must cast them to
            // WebBrowserExtendedNavigatingEventArgs to set Cancel.
            EventHandler newWindow = this.BeforeNewWindow;
            // A new window has no target frame, so frame is null.
            WebBrowserExtendedNavigatingEventArgs wbene = new WebBrowserExtendedNavigatingEventArgs(url, null);
            if (newWindow != null)
                newWindow(this, wbene);
            // Cancel starts false, so with no subscriber the new window goes ahead.
            cancel = wbene.Cancel;
        }

        /// <summary>
        /// BeforeNavigateイベントが発生時に発生する
        /// </summary>
        /// <param name="url">URL文（http://～）</param>
        /// <param name="frame">HTML Frameタグで指定したターゲット名</param>
        /// <param name="cancel">キャンセルするかどうか</param>
        protected void OnBeforeNavigate(string url, string frame, out bool cancel)
        {
            EventHandler beforeFrameNavigate = this.BeforeNavigate;
            WebBrowserExtendedNavigatingEventArgs wbene = new WebBrowserExtendedNavigatingEventArgs(url, frame);
            if (beforeFrameNavigate != null)
                beforeFrameNavigate(this, wbene);
            // A subscriber that sets Cancel stops the navigation.
            cancel = wbene.Cancel;
        }

        /// <summary>
        /// OnNavigateErrorイベントが発生時に発生する
        /// </summary>
        /// <param name="url"></param>
        /// <param name="frame"></param>
        /// <param name="statusCode"></param>
        /// <param name="cancel"></param>
        protected void OnNavigateError(string url, string frame, int statusCode, out bool cancel)
        {
            // Built before the subscriber check so cancel always gets a value; the constructor
            // sets it to false.
            WebBrowserNavigateErrorEventArgs e = new WebBrowserNavigateErrorEventArgs(
              url,
              frame,
              statusCode);

            EventHandler navigateError = NavigateError;
            if (navigateError != null)
            {
                navigateError(this, e);
            }

            cancel = e.Cancel;
        }
        //------------------------------------------------------------------------------------------------
    }

    /// <summary>
    /// 遷移前イベントの引数
    /// </summary>
    public class WebBrowserExtendedNavigatingEventArgs : CancelEventArgs
    {
        private string url_;
        private string frame_;

        /// <summary>
        /// 遷移先URL
        /// </summary>
        public string Url
        {
            get { return url_; }
        }

        /// <summary>
        /// Framesを使用時、ターゲットfram名
        /// </summary>
        public string Frame
        {
            get { return frame_; }
        }

        /// <summary>
        /// 各イベント
        /// </summary>
        /// <param name="url"></param>
        /// <param name="frame"></param>
        public WebBrowserExtendedNavigatingEventArgs(string url, string frame)
        {
            url_ = url;
            frame_ = frame;
        }
    }

    /// <summary>
    /// ナビゲーションエラーイベント
    /// </summary>
    public class WebBrowserNavigateErrorEventArgs : EventArgs
    {
        /// <summary>
        /// エラーが発生したURL
        /// </summary>
        private string urlValue;

        /// <summary>
        /// ターゲットフレーム名
        /// </summary>
        private string frameValue;

        /// <summary>
        /// ステータスコード
        /// </summary>
        private int statusCodeValue;
        /// <summary>
        /// Its own cancel flag, since this class derives from EventArgs rather than
        /// CancelEventArgs; the constructor sets it to false.
        /// </summary>
        private bool cancelValue;

        /// <summary>
        /// エラーイベント初期化
        /// </summary>
        /// <param name="url"></param>
        /// <param name="frame"></param>
        /// <param name="statusCode"></param>
        public WebBrowserNavigateErrorEventArgs(
          string url,
          string frame,
          int statusCode)
        {
            urlValue = url;
            frameValue = frame;
            statusCodeValue = statusCode;
            cancelValue = false;
        }

        /// <summary>
        /// エラーが発生したURL
        /// </summary>
        public string Url
        {
            get
            {
                return this.urlValue;
            }
            set
            {
                this.urlValue = value;
            }
        }

        /// <summary>
        /// ターゲットフレーム名
        /// </summary>
        public string Frame
        {
            get
            {
                return this.frameValue;
            }
            set
            {
                this.frameValue = value;
            }
        }

        /// <summary>
        /// ステータスコード
        /// </summary>
        public int StatusCode
        {
            get
            {
                return this.statusCodeValue;
            }
            set
            {
                this.statusCodeValue = value;
            }
        }

        /// <summary>
        /// キャンセルフラグ
        /// </summary>
        public bool Cancel
        {
            get
            {
                return this.cancelValue;
            }
            set
            {
                this.cancelValue = value;
            }
        }
    }
}
