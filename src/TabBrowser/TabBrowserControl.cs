using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Text.RegularExpressions;
using Browser.Properties;


namespace TabBrowser
{
    /// <summary>
    /// 簡易なタブブラウザ機能を備えたコントロールです。
    /// </summary>
    public class TabBrowserControl: Panel
    {
        /// <summary>
        /// The TabControl that holds every page; all Tb members read and write its TabPages and
        /// selection, and it fills the panel so its client coordinates coincide with the panel's.
        /// </summary>
        private readonly TabControl core;

        // ==== URLパターンの定義 ====
        private Regex Regex_DownMovieLink = new Regex(@"^boon://(?<movieid>sm[\d]{1,10})[/]?$");
        #region - constructor -

        // ==== 開くタブ数の上限制御 ====
        private int maxTabCount = 32;
        // ==== 空白タブのアドレス取得 ====
        private readonly string blankUrl = "about:blank";
        private string HomeUrl { get { return "about:home"; } }

        /// <summary>
        /// 基本コントロールを初期化します。
        /// </summary>
        public TabBrowserControl()
        {
            BorderStyle = BorderStyle.None;
            // Zero margin and padding let the docked tab control cover the whole panel, so a mouse
            // position reported by core can be reused on this panel when menus are shown with
            // Show(this, e.Location).
            Margin = new Padding(0);
            Padding = new Padding(0);

            core = new TabControl();
            // Starts with no pages; every page is later added as a TabBrowserPage, which the casts
            // in TbGetTab expect.
            core.TabPages.Clear();
            core.Dock = DockStyle.Fill;
            // The image list belongs to the tab control so pages can refer to its images; the 4×4
            // size keeps the tab mark small.
            core.ImageList = new ImageList();

            // ==== タブに画像でのマークをつける場合 ====
            core.ImageList.ImageSize = new Size(4, 4);
            core.ImageList.Images.Add("default", Resources.none);
            // The locked-tab image is added with white as its transparent colour, after the
            // "default" image, so it sits at position 1 in the list.
            core.ImageList.Images.Add(Resources.tabLocked, Color.White);
            //
            Controls.Add(core);

            // ==== タブブラウザイベント ====
            MouseDown += TabBrowserControl_MouseDown;
            // Panel-level handlers: a right click opens the open-page list, a middle click opens
            // the closed-tab history, and a left double click opens a blank tab.
            MouseClick += TabBrowserControl_MouseClick;
            MouseDoubleClick += TabBrowserControl_MouseDoubleClick;

            // ==== タブ部分のイベント ====
            core.MouseDown += core_MouseDown;
            // Tab-strip handlers: mouse-down finds the tab under the cursor and closes it on a
            // middle click, a right click shows the tab menu, a double click toggles locking and
            // the wheel cycles through tabs.
            core.MouseClick += core_MouseClick;
            core.MouseDoubleClick += core_MouseDoubleClick;
            core.MouseUp += core_MouseUp;
            core.MouseWheel += core_MouseWheel;
            // Raised again as TbSelectedIndexChanged, with core as the sender.
            core.SelectedIndexChanged += core_SelectedIndexChanged;

            // ==== タブ右クリックメニュー 初期化 ====
            initializeContext();
            // ==== ページ一覧メニュー 初期化 ====
            initializePageList();
            // ==== 最近閉じたタブのリスト 初期化 ====
            initiaizeClosedHistory();
        }
        #endregion

        #region - Left Mouse Gesture -
        // ==== ラベルの上でマウスがホールドされた ====
        private int frg_occs = 0;
        // ==== マウスの左クリックが押された位置 ====
        private Point tmpGuesturePt = Point.Empty;
        // ==== ジェスチャーとして判定する移動px ====
        private int guestureThres = 10;
        // ==== マウスジェスチャー ====
        private bool setEnableRightClickGuesture = true;
        // =======================================
        // ==== ホイールクリック ====
        private bool setEnableCenterClickOpen = true;
        // ==== 中クリック後にフォーカスする ====
        private bool setFocusOnCenterClickOpen = false;
        // ==== (制限中) 閉じた後のフォーカス移動の具合 ====
        private bool setMoveRightWhenFocusedClosed = true;
        // ==== ホイールでカーソル直下のタブからタブを切り替える ====
        private bool setEnableTabWheel = true;
        // =======================================

        private void core_MouseUp(object sender, MouseEventArgs e)
        {
        }
        /// <summary>
        /// Runs on every button press over the strip. It stores the index of the tab under the
        /// cursor in menuFocusTab, or -1 when the press is not on a tab, and ContextMenuTargetTab
        /// later uses that value for menu commands.
        /// </summary>
        private void core_MouseDown(object sender, MouseEventArgs e)
        {
            menuFocusTab = -1;
            // Scans every header rectangle because only the strip knows which tab lies under a
            // point; the loop stops at the first hit.
            for (int i = 0; i < TbTabCount; i++)
            {
                // GetTabRect gives the header rectangle of tab i in core's client coordinates, the
                // same space as e.Location.
                Rectangle recttmp = core.GetTabRect(i);
                if (recttmp.Contains(e.Location))
                {
                    menuFocusTab = i;
                    break;
                }
            }

            // ==== 中クリック タブを閉じる ====
            if (e.Button == MouseButtons.Middle)
            {
                // A middle click on empty strip space closes nothing.
                if (menuFocusTab < 0)
                    return;
                // Goes through the lock-respecting overload, so a locked tab stays open; an
                // unlocked tab first has the selection moved away and is recorded in the closed
                // history.
                TbRemove(menuFocusTab);
            }
        }

        /// <summary>
        /// Reacts only when the pointer is over a tab header and at least two tabs are open.
        /// </summary>
        private void core_MouseWheel(object sender, MouseEventArgs e)
        {
            // ==== カーソル下がタブのときホイールでタブを切り替える ====
            if (setEnableTabWheel && TbTabCount > 1)
            {
                for (int i = 0; i < core.TabCount; i++)
                {
                    if (core.GetTabRect(i).Contains(e.Location))
                    {
                        // One notch forward (Delta 120) moves one tab left and a notch back moves
                        // one tab right, wrapping at the ends. Adding TbTabCount keeps the sum
                        // non-negative for single notches. With 5 tabs and tab 0 selected, Delta
                        // 120 gives (5 + 0 − 1) % 5 = 4, the last tab; Delta −120 gives (5 + 0 +
                        // 1) % 5 = 1.
                        TbSelectedIndex = (TbTabCount + TbSelectedIndex - e.Delta / 120) % TbTabCount;
                    }
                }
            }
        }
        private void core_MouseClick(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                // Shown on this panel at core's mouse position, which matches because core fills
                // the panel with no padding. The menu's Opening handler then reads the
                // menuFocusTab set by the mouse-down that preceded this click.
                contextMenuStrip100_ForTab.Show(this, e.Location);
            }
        }
        private void core_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            // Only left double clicks toggle locks.
            if (e.Button == MouseButtons.Left)
            {
                // ==== カーソル下がタブならロックを切り替える ====
                for (int i = 0; i < TbTabCount; i++)
                {
                    if (TbGetTabRect(i).Contains(e.Location))
                    {
                        // The toggle applies to the selected tab; the hit test only confirms that
                        // the double click landed on some tab header.
                        TbSelectedTab.IsLocked = !TbSelectedTab.IsLocked;
                        break;

                    }
                }
            }
        }

        // ==== コントロール部分でのイベント ====
        private void core_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Forwarded with core as the sender.
            OnSelectedIndexChanged(sender, e);
        }

        private void TabBrowserControl_MouseClick(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                // The page list is rebuilt in its Opening handler, so it reflects the tabs open at
                // that moment.
                ctxMenuPageList.Show(this, e.Location);
            }
            else if(e.Button == MouseButtons.Middle)
            {
                // The closed-tab list lets the user reopen one of up to ten recently closed pages.
                ctxCloseHistory.Show(this, e.Location);
            }
        }
        private void TabBrowserControl_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                ctxMenuPageList.Hide();
                // Appends a blank tab at the end without selecting it; the page list is hidden
                // first so it does not stay open over the new tab.
                TbOpenNewWindow(blankUrl, TbTabCount, false);
            }
        }
        #endregion
        private void TabBrowserControl_MouseDown(object sender, MouseEventArgs e)
        {
        }

        #region ---- タブを閉じた時の、直後のページをどこにするかを制御する処理 ---
        /// <summary>
        /// Called before a tab is removed, so the selection moves while the closing tab still
        /// exists and the index arithmetic refers to the current layout. It acts only when the
        /// closing tab is the selected one and its index is in range; otherwise the selection is
        /// left unchanged.
        /// </summary>
        private void actBeforeCloseTab(int index)
        {
            // ==== 閉じるタブが選択中なら、選択を別のタブへ移す ====
            if (TbSelectedIndex == index && 0 <= index && index < TbTabCount)
            {
                // ==== 閉じるタブが存在するとき ====
                if (TbSelectedIndex == 0)
                {
                    // ==== 0番目なら次のタブ（右側）を選択 ==== 
                    // そのまま
                }
                else if (TbSelectedIndex == TbTabCount - 1)
                {
                    // ==== 最右端のタブなら、左側を選択 ====
                    TbSelectedIndex -= 1;
                }
                else
                {
                    // With five tabs and tab 2 selected and closing, the selection moves to 3, or
                    // to 1 when setMoveRightWhenFocusedClosed is false. Once tab 2 is gone, the
                    // old tab 3 becomes index 2. Closing the selected tab 4 of 5 takes the branch
                    // above and selects 3. Closing the selected tab 0 leaves the index at 0.
                    TbSelectedIndex = TbSelectedIndex + (setMoveRightWhenFocusedClosed ? 1 : -1);
                }
            }
        }
        #endregion
        #region Tab

        /// <summary>
        /// 指定したインデックスからタブ情報を取得します。
        /// </summary>
        /// <param name="index"></param>
        /// <returns></returns>
        public TabBrowserPage this[int index]
        {
            // Same as TbGetTab(int); an index out of range throws from the TabPages collection.
            get { return TbGetTab(index); }
        }

        /// <summary>
        /// 指定したキーからタブ情報を取得します。
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public TabBrowserPage this[string key]
        {
            get { return TbGetTab(key); }
        }

        /// <summary>
        /// 指定したインデックスからタブ情報を取得します。
        /// </summary>
        /// <param name="index"></param>
        /// <returns></returns>
        public TabBrowserPage TbGetTab(int index)
        {
            // The cast assumes every page in core is a TabBrowserPage; a plain TabPage added
            // through Core or TbTabPages would make it throw InvalidCastException.
            return (TabBrowserPage)core.TabPages[index];
        }

        /// <summary>
        /// 指定したキーからタブ情報を取得します。
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public TabBrowserPage TbGetTab(string key)
        {
            return (TabBrowserPage)core.TabPages[key];
        }

        /// <summary>
        /// 現在選択されているタブ情報を設定、もしくは、取得します。
        /// </summary>
        public TabBrowserPage TbSelectedTab
        {
            // Null when nothing is selected; the setter passes the page straight to core, which
            // selects it.
            get { return (TabBrowserPage)core.SelectedTab; }
            set { core.SelectedTab = value; }
        }

        /// <summary>
        /// Exposes the inner TabControl itself, so callers can change pages and the selection
        /// without going through the Tb members and their lock and history handling.
        /// </summary>
        public TabControl Core
        {
            get
            {
                return core;
            }
        }

        /// <summary>
        /// 現在選択されているタブのインデックスを設定、もしくは、取得します。
        /// </summary>
        public int TbSelectedIndex
        {
            // Returns −1 when no tab is selected; TbSelectedBrowser and the text properties check
            // for that value.
            get { return core.SelectedIndex; }
            set { core.SelectedIndex = value; }
        }

        /// <summary>
        /// 現在開かれているタブの数を取得します。
        /// </summary>
        public int TbTabCount
        {
            // Loops in this class re-read this count on every pass because closing tabs shrinks
            // it.
            get { return core.TabCount; }
        }

        public TabControl.TabPageCollection TbTabPages
        {
            get
            {
                // The live collection; pages added or removed through it bypass the lock,
                // selection and history handling.
                return core.TabPages;
            }
        }

        /// <summary>
        /// Header rectangle in core's client coordinates, used by the double-click hit test.
        /// </summary>
        public Rectangle TbGetTabRect(int index)
        {
            return core.GetTabRect(index);
        }

        /// <summary>
        /// タブの最後に新しいタブを追加する
        /// </summary>
        /// <param name="page">すでに作成済みのタブコントロール</param>
        public void TbAdd(TabBrowserPage page)
        {
            // Appends without wiring any browser events; TbOpenNewWindow wires them before it
            // calls the inserting overload.
            core.TabPages.Add(page);
        }

        /// <summary>
        /// タブの指定場所に新しいタブを追加する
        /// </summary>
        /// <param name="insertIndex">挿入場所</param>
        /// <param name="page">すでに作成済みのタブコントロール</param>
        public void TbAdd(int insertIndex, TabBrowserPage page)
        {
            // insertIndex must lie from 0 to TbTabCount. TbOpenNewWindow passes TbSelectedIndex +
            // 1 to place a tab right of the current one, or TbTabCount to append.
            core.TabPages.Insert(insertIndex, page);
        }

        /// <summary>
        /// 指定したインデックスを持つタブを削除する
        /// </summary>
        /// <param name="deleteIndex">削除するタブのインデックス</param>
        public void TbRemove(int deleteIndex)
        {
            // ==== ロックされた場合は閉じない ====
            if (TbGetTab(deleteIndex).IsLocked)
                return;

            // ==== close通知 ====
            actBeforeCloseTab(deleteIndex);

            // ==== 閉じた履歴のリストを作る ====
            if (TbGetBrowser(deleteIndex).Url != null)
                set_ClosedTabHistory(TbGetBrowser(deleteIndex).DocumentTitle, TbGetBrowser(deleteIndex).Url.ToString());
            // ==== 実際に閉じる ====
            if (!TbGetTab(deleteIndex).IsDisposed)
                core.TabPages[deleteIndex].Dispose();
        }
        /// <summary>
        /// 指定したインデックスを持つタブを削除する
        /// </summary>
        /// <param name="deleteIndex">削除するタブのインデックス</param>
        /// <param name="_ignoreLock">ロックを無視して閉じる</param>
        public void TbRemove(int deleteIndex, bool _ignoreLock)
        {
            // ==== ロックされた場合は閉じない ====
            if (!_ignoreLock && TbGetTab(deleteIndex).IsLocked)
                return;

            // ==== close通知 ====
            actBeforeCloseTab(deleteIndex);

            // ==== 閉じた履歴のリストを作る ====
            if (TbGetBrowser(deleteIndex).Url != null)
                set_ClosedTabHistory(TbGetBrowser(deleteIndex).DocumentTitle, TbGetBrowser(deleteIndex).Url.ToString());
            // ==== 実際に閉じる ====
            if (!TbGetTab(deleteIndex).IsDisposed)
                core.TabPages[deleteIndex].Dispose();
        }
        /// <summary>
        /// すでに作成済みのタブコントロールを削除する
        /// </summary>
        /// <param name="page">削除するタブのインスタンス</param>
        public void TbRemove(TabBrowserPage page)
        {
            // This overload ignores the lock and records no closed-history entry. IndexOf yields
            // −1 for a page that is not in core, and actBeforeCloseTab ignores that value.
            actBeforeCloseTab(TbTabPages.IndexOf(page));    // ==== close通知 ====
            // Removing from the collection takes the page off the strip without disposing it;
            // OnBeforeNavitage disposes it separately afterwards.
            core.TabPages.Remove(page);
        }
        /// <summary>
        /// すべてのタブを削除する
        /// </summary>
        /// <param name="_ignoreLock">ロックを無視して閉じる</param>
        public void TbClear(bool _ignoreLock)
        {
            // i advances only past tabs that stay open, because a removed tab shifts the rest down
            // and the same index must be examined again. With tabs A, L (locked), B and
            // _ignoreLock false: A is removed at 0, L is skipped so i becomes 1, B is removed at
            // 1, and the loop ends with L alone.
            for (int i = 0; i < TbTabCount; )
            {
                if (!_ignoreLock && TbGetTab(i).IsLocked)
                {
                    i++;
                    continue;
                }
                // Passing _ignoreLock through lets TbClear(true) close locked tabs too; with
                // false, only unlocked tabs reach this call, so each call closes one tab and the
                // loop progresses.
                TbRemove(i, _ignoreLock);
            }
        }

        /// <summary>
        /// 指定したインデックスを持つタブが表示拡張タブであるかどうかを取得する
        /// </summary>
        /// <param name="index">取得するタブのインデックス</param>
        /// <returns>表示拡張タブならtrue</returns>
        public bool TbIsExtendPage(int index)
        {
            // True for any page whose runtime type is TabBrowserPage or derives from it.
            return core.TabPages[index] is TabBrowserPage;
        }
        #endregion

        #region WebBrowser
        /// <summary>
        /// 現在表示中のブラウザを取得します。
        /// </summary>
        public WebBrowserEx TbSelectedBrowser
        {
            // Null when no tab is selected; otherwise the browser of the selected page.
            get { return TbSelectedIndex >= 0 ? TbSelectedTab.Browser : null;  }
        }
        /// <summary>
        /// 指定したインデックスを持つタブのブラウザを取得します。
        /// </summary>
        public WebBrowserEx TbGetBrowser(int index)
        {
            // Returns null when there are no tabs at all; when tabs exist, an index out of range
            // still throws from TbGetTab.
            if (TbTabCount > 0)
            {
                return this.TbGetTab(index).Browser;
            }
            else { return null; }
        }

        /// <summary>
        /// 新しいタブを開きます。
        /// </summary>
        /// <param name="URL"></param>
        public void TbOpenNewWindow(string URL)
        {
            // Appends the tab at the end and selects it.
            TbOpenNewWindow(URL, TbTabCount, true);
        }

        /// <summary>
        /// 指定した場所に新しいタブを開きます。
        /// </summary>
        /// <param name="URL"></param>
        public void TbOpenNewWindow(string URL, int tabIndex)
        {
            // Inserts the tab at tabIndex and selects it.
            TbOpenNewWindow(URL, tabIndex, true);
        }

        /// <summary>
        /// 指定した場所に新しいタブを開きます。
        /// </summary>
        /// <param name="URL"></param>
        public void TbOpenNewWindow(string URL, int tabIndex, bool focus)
        {
            // Null or empty input becomes about:blank, so the Uri constructor below always
            // receives some text.
            if (URL == null || URL == "")
            {
                URL = blankUrl;
            }
            try {
                // Only absolute URIs are accepted; text such as a bare word or a relative path
                // fails to parse and takes the catch branch, which retries with a fixed res:
                // prefix.
                Uri x = new Uri(URL, UriKind.Absolute);
                // Continues in the Uri overload, which handles movie links, the tab limit and
                // navigation.
                TbOpenNewWindow(x, tabIndex, focus);
            }
            catch (UriFormatException) {
                // 絶対URIとして解釈できない場合、res://ieframe.dll/syntax.htm#に飛ばす
                TbOpenNewWindow("res://ieframe.dll/syntax.htm#" + URL, tabIndex, focus);
            }
        }

        /// <summary>
        /// 指定した場所に新しいタブを開きます。
        /// </summary>
        /// <param name="URL"></param>
        public void TbOpenNewWindow(Uri URL, int tabIndex, bool focus)
        {
            // ==== URL判定 ====
            Match m = Regex_DownMovieLink.Match(URL.ToString());
            if (m.Success)
            {
                string mvId = m.Groups["movieid"].Value;
                if (mvId == null)
                    throw new Exception("URLERROR/ boon://-に無効なアドレス");
                // Raised with this control as the sender; nothing is navigated for the address.
                OnMovieDownloadRequired(this, m.Groups["movieid"].Value);
                return;
            }
            
            // maxTabCount (32) also fixes how many page-list menu items initializePageList
            // creates, so get_PageListMenu depends on this limit holding.
            if (TbTabCount >= maxTabCount)
            {
                // After the message the request is dropped, and the caller gets no other
                // indication.
                MessageBox.Show("タブの数が上限を超えました。この操作は無効です。");
                return;
            }
            
            // The new page's Browser is used right away. The handlers below are attached before
            // Url is set, so the first navigation already passes through Browser_BeforeNavigate
            // and the other forwarders.
            TabBrowserPage tb = new TabBrowserPage();
            // ==== イベントの結合（コントロール上での独自イベント） ====
            tb.LockedChanged += new EventHandler(tb_LockedChanged);
            
            // ==== イベントの結合（ブラウザ上での独自イベント） ====
            tb.Browser.BeforeNavigate += new EventHandler(Browser_BeforeNavigate);
            // A popup request from this page is turned into a tab by Browser_beforeNewWindow.
            tb.Browser.BeforeNewWindow += new EventHandler(Browser_beforeNewWindow);
            tb.Browser.DocumentTitleChanged += new EventHandler(Browser_DocumentTitleChanged);
            // Navigated, title, status and history-state changes from every tab are raised again
            // as the Tb events with the browser as sender. Subscribers that care only about the
            // visible tab must compare the sender with TbSelectedBrowser.
            tb.Browser.Navigated += new WebBrowserNavigatedEventHandler(Browser_Navigated);
            // DocumentCompleted also hooks the page body and its links for gestures and
            // middle-click opening.
            tb.Browser.DocumentCompleted += new WebBrowserDocumentCompletedEventHandler(Browser_documentCompleted);
            tb.Browser.StatusTextChanged += new EventHandler(Browser_StatusTextChanged);
            tb.Browser.CanGoBackChanged += new EventHandler(Browser_CanGoBackChanged);
            tb.Browser.CanGoForwardChanged += new EventHandler(Browser_CanGoForwardChanged);

            // ==== URLを探索 ====
            tb.Browser.Url = URL;
            // ==== タブへ追加 ====
            TbAdd(tabIndex, tb);

            // ==== このタブにフォーカスする ====
            if (focus)
            {
                // Selecting the page makes core show it; Focus then moves keyboard focus to it.
                TbSelectedTab = tb;
                tb.Focus();
            }
        }
        #endregion

        #region Properties

        /// <summary>
        /// 現在のページ（タブ）に表示されているURLを取得します。
        /// </summary>
        public string TbUrlText
        {
            get
            {
                // Empty when no tab is selected or when the selected browser has not navigated yet
                // and its Url is still null.
                if (TbSelectedIndex < 0 || TbSelectedBrowser.Url == null)
                {
                    return string.Empty;
                }
                else
                {
                    return TbSelectedBrowser.Url.ToString();
                }
            }
        }
        /// <summary>
        /// 現在のページ（タブ）に表示されているタイトルを取得します。
        /// </summary>
        public string TbTitleText
        {
            // Empty string when no tab is selected.
            get { return TbSelectedIndex >= 0 ? TbSelectedBrowser.DocumentTitle : string.Empty; }
        }
        /// <summary>
        /// 現在のページ（タブ）に表示されている状態を取得します。
        /// </summary>
        public string TbStatusText
        {
            // Same rule as the title: empty when nothing is selected.
            get { return TbSelectedIndex >= 0 ? TbSelectedBrowser.StatusText : string.Empty; }
        }
            #endregion

        #region WebBrowser イベントの転送処理
        // ==== 基本コントロールの内容が変更されたとき ====
        void tb_LockedChanged(object sender, EventArgs e)
        {
            // When a page reports a lock change, this redraws the tab headers without their child
            // controls, so the lock mark follows IsLocked.
            core.Invalidate(false);

        }

        // ==== Webブラウザが「次に進む」を有効にした ====
        void Browser_CanGoForwardChanged(object sender, EventArgs e)
        {
            // The sender is the browser whose state changed, which may not be the selected one.
            OnCanGoForwardChanged(sender, e);
        }
        // ==== Webブラウザが「前の戻る」を有効にした ====
        void Browser_CanGoBackChanged(object sender, EventArgs e)
        {
            OnCanGoBackChanged(sender, e);
        }
        // ==== Webブラウザのステータスが変更された ====
        void Browser_StatusTextChanged(object sender, EventArgs e)
        {
            OnStatusTextChanged(sender, e);
        }
        // ==== タイトルが変更された ====
        void Browser_DocumentTitleChanged(object sender, EventArgs e)
        {
            OnDocumentTitleChanged(sender, e);
        }

        // ==== ページ遷移の前処理 ====
        void Browser_BeforeNavigate(object sender, EventArgs e) 
        {
            // The cast assumes WebBrowserEx raises BeforeNavigate with
            // WebBrowserExtendedNavigatingEventArgs; any other EventArgs type would throw here.
            WebBrowserExtendedNavigatingEventArgs ex = (WebBrowserExtendedNavigatingEventArgs)e;
            // Runs first, so movie links are diverted and outside subscribers may cancel before
            // the lock rule is applied.
            OnBeforeNavitage(sender, ex);
            // A locked tab keeps its page. The navigation is cancelled and the target opens in a
            // new, unfocused tab to the right of the selected tab, which is not necessarily the
            // locked one.
            if (((WebBrowserEx)sender).OwnerTabPage.IsLocked)
            {
                ex.Cancel = true;
                // Uses the string overload, so a target that is not an absolute URI goes through
                // that overload's fallback.
                TbOpenNewWindow(ex.Url, TbSelectedIndex + 1, false);
            }
        }
        // ==== ナビゲート完了後の処理 ====
        void Browser_Navigated(object sender, WebBrowserNavigatedEventArgs e)
        {
            // Forwarded for every tab, not only the selected one.
            OnNavigated(sender, e);
        }
        // ==== 新しくウィンドウを開くサイトもタブで開くように ====
        void Browser_beforeNewWindow(object sender, EventArgs e)
        {
            // New-window requests are always cancelled and replaced by a tab right of the selected
            // tab; the two-argument overload also selects the new tab.
            WebBrowserExtendedNavigatingEventArgs ex = (WebBrowserExtendedNavigatingEventArgs)e;
            ex.Cancel = true;
            TbOpenNewWindow(ex.Url, TbSelectedIndex + 1);

        }
        // ==== Webブラウザのページ遷移が完了（ドキュメント読み込み完了の後、ナビゲート完了前） ====
        void Browser_documentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            // The document is taken from the sender, so pages that finish loading in background
            // tabs are hooked too.
            HtmlDocument d = ((WebBrowser)sender).Document;
            // ---- Doc系 (マウスジェスチャー) ----
            d.Body.MouseDown -= new HtmlElementEventHandler(Body_MouseDown);
            // Removing before adding keeps one body handler per document when DocumentCompleted
            // fires more than once for it, so a gesture is not handled twice.
            d.Body.MouseUp -= new HtmlElementEventHandler(Body_MouseUp);
            d.Body.MouseDown += new HtmlElementEventHandler(Body_MouseDown);
            d.Body.MouseUp += new HtmlElementEventHandler(Body_MouseUp);
            // ---- Link系 ----
            foreach (HtmlElement elem in d.Links)
            {
                // ==== ネームアンカー（タグの遷移）を開いたあとの処理に対して ====
                elem.MouseUp += new HtmlElementEventHandler(link_MouseUp);
                // ==== リンクを中クリックの場合の処理に対して（リンク上に起ったときは発生しない！） ====
                elem.MouseDown += new HtmlElementEventHandler(link_MouseDown);
                // MouseUp and MouseLeave reset frg_occs, so the next middle press on a link is
                // handled again.
                elem.MouseLeave += new HtmlElementEventHandler(link_MouseLeave);
            }
            // Forwarded after the hooks are attached, so subscribers see a document that is
            // already wired.
            OnDocumentCompleted(sender, e);
        }
        #endregion
        #region リンクを開く処理
        /// <summary>
        /// A right-button press in a page body starts a gesture by storing its position; a second
        /// right press before a release cancels it. Point.Empty, the origin, stands for "no
        /// gesture", so a press exactly at (0,0) does not start one.
        /// </summary>
        void Body_MouseDown(object sender, HtmlElementEventArgs e)
        {
            // Only the right button starts or cancels a gesture.
            if (e.MouseButtonsPressed == MouseButtons.Right)
            {
                if (tmpGuesturePt == System.Drawing.Point.Empty)
                {
                    // Stored in the same coordinate space as the release position read in
                    // Body_MouseUp, which the differences there need.
                    tmpGuesturePt = e.MousePosition;
                }
                else
                {
                    tmpGuesturePt = System.Drawing.Point.Empty;
                }
            }
        }
        /// <summary>
        /// On any button release, compares the release position with the stored start and picks one
        /// action by direction. guestureThres (10 px) is both the minimum travel and the limit on
        /// sideways drift.
        /// </summary>
        void Body_MouseUp(object sender, HtmlElementEventArgs e)
        {
            bool result = false;
            // Without a stored start nothing happens, and the event bubbles on normally.
            if (tmpGuesturePt != System.Drawing.Point.Empty)
            {
                int PtDiffx = e.MousePosition.X - tmpGuesturePt.X;
                int PtDiffy = e.MousePosition.Y - tmpGuesturePt.Y;
                // Examples from a start of (100,100): a release at (130,105) gives dx 30 and dy 5,
                // so the page goes forward; (70,96) goes back; (103,80) gives dx 3 and dy −20, so
                // the page reloads; (104,125) closes the selected tab; (130,130) moves too far on
                // both axes and does nothing.
                if (PtDiffx >= guestureThres)
                {
                    // → 右方向 →
                    if (-guestureThres < PtDiffy && PtDiffy < guestureThres)
                    {
                        // Acts on the selected browser, which is the one showing the body that
                        // received the events.
                        TbSelectedBrowser.GoForward();
                        result = true;
                    }
                }
                else if (PtDiffx <= -guestureThres)
                {
                    // ← 左方向 ←
                    if (-guestureThres < PtDiffy && PtDiffy < guestureThres)
                    {
                        // A left swipe within the drift limit goes back in history.
                        TbSelectedBrowser.GoBack();
                        result = true;
                    }
                }
                else
                {
                    // ↑
                    if (PtDiffy <= -guestureThres)
                    {
                        // An upward swipe reloads the page.
                        TbSelectedBrowser.Refresh();
                        result = true;
                    }
                    // ↓
                    else if (PtDiffy >= guestureThres)
                    {
                        // Closes through the lock-respecting overload, so a locked tab survives
                        // the downward gesture; the gesture still counts as handled.
                        TbRemove(TbSelectedIndex);
                        result = true;
                    }
                }
                // The start is cleared after every release that had one, whether or not an action
                // matched.
                tmpGuesturePt = System.Drawing.Point.Empty;
            }

            if (result)
            {
                // Stops the release from bubbling further in the document when a gesture was acted
                // on.
                e.BubbleEvent = false;
            }
        }
        /// <summary>
        /// リンクの遷移を開始するとき
        /// </summary>
        void link_MouseDown(object sender, HtmlElementEventArgs e)
        {
            // Only a middle press opens a link, and only the first press since the pointer last
            // left the link or a button was released on it. frg_occs is set to 1 at the end of
            // every press on a link.
            if (e.MouseButtonsPressed == MouseButtons.Middle && frg_occs == 0)
            {
                // ==== HTMLタグ HREFを取り出す ====
                string htTag = ((HtmlElement)sender).OuterHtml;
                // Pulls the href value out of the element's outer HTML, quoted or unquoted,
                // case-insensitively; for <a HREF="next.html?p=2"> group 1 is next.html?p=2.
                string hfLink = Regex.Match(htTag, "href\\s*=\\s*(?:\"(?<1>[^\"]*)\"|(?<1>\\S+))", RegexOptions.IgnoreCase).Result("$1");


                // javascript: links are skipped. Absolute and relative links open in a new tab
                // right of the selected one, focused only when setFocusOnCenterClickOpen is true;
                // anything else shows a message.
                if (hfLink != null)
                {
                    // ==== リンクに対してJavaScriptを実行するページを開かない ====
                    if (hfLink.StartsWith("javascript:", StringComparison.CurrentCultureIgnoreCase))
                    {
                        // do nothing
                    }
                    else if (Uri.IsWellFormedUriString(hfLink, UriKind.Absolute))
                    {
                        // ==== リンクが絶対パスの時 ====
                        Uri linkUrl = new Uri(hfLink);
                        if (linkUrl.IsAbsoluteUri)
                        {
                            TbOpenNewWindow(linkUrl, TbSelectedIndex + 1, setFocusOnCenterClickOpen);
                        }
                    }
                    else if (Uri.IsWellFormedUriString(hfLink, UriKind.Relative))
                    {
                        // ==== リンクが相対パスの時 ====
                        string basePath = string.Empty;
                        // A base element in the current document changes what relative links
                        // resolve against; the first base whose href attribute is not null wins.
                        HtmlElementCollection c = TbSelectedBrowser.Document.GetElementsByTagName("base");
                        if (c.Count > 0)
                        {
                            foreach (HtmlElement elm in c)
                            {
                                var baseHref = elm.GetAttribute("href");
                                if (baseHref != null)
                                {
                                    basePath = baseHref;
                                    break;
                                }
                            }
                        }
                        Uri url;
                        if (basePath == string.Empty)
                        {
                            // Without a base, the link resolves against the selected page's
                            // address: from a page at /docs/a/index.html, the link ../b.html
                            // becomes /docs/b.html on the same host.
                            url = new Uri(TbSelectedBrowser.Url, hfLink);
                        }
                        else
                        {
                            // basePath must itself be an absolute URI here, or the Uri constructor
                            // throws.
                            url = new Uri(new Uri(basePath), hfLink);
                        }
                        // The resolved absolute URI opens beside the selected tab.
                        TbOpenNewWindow(url, TbSelectedIndex + 1, setFocusOnCenterClickOpen);
                    }
                    else
                    {
                        MessageBox.Show("TabBrowserControl::link_MouseDown/InvalidLink");
                    }
                    // When the browser held focus, focus is moved to this control and then back to
                    // the browser.
                    if (TbSelectedBrowser.Focused)
                    {
                        this.Focus();
                        TbSelectedBrowser.Focus();
                    }
                    // Sends the keystroke "e" to whatever has focus after each middle press that
                    // yielded an href, including skipped javascript: links.
                    System.Windows.Forms.SendKeys.Send("e");
                }
                else
                {
                    MessageBox.Show("Error");
                }

            }
            // Set for every button, so only one press is handled until link_MouseUp or
            // link_MouseLeave clears it.
            frg_occs = 1;
        }

        /// <summary>
        /// リンクの上にあったマウスをズラしたとき
        /// </summary>
        void link_MouseLeave(object sender, HtmlElementEventArgs e)
        {
            // Leaving the link re-arms middle-click handling.
            frg_occs = 0;
        }
        /// <summary>
        /// リンクの遷移を終了するとき
        /// </summary>
        void link_MouseUp(object sender, HtmlElementEventArgs e)
        {
            frg_occs = 0;
        }
        #endregion

        #region "Event Holder"
        // ==== デリゲート ====
        /// <summary>
        /// 動画のダウンロードが要求されたとき
        /// </summary>
        public event EventHandler<MovieDownloadRequiredEventArgs> MovieDownloadRequired;

        /// <summary>
        /// 選択されているタブのインデックスが変更されたとき
        /// </summary>
        public event EventHandler TbSelectedIndexChanged;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）の「前に戻る」が有効な状態に変更されたとき
        /// </summary>
        public event EventHandler TbCanGoBackChanged;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）の「次に進む」が有効な状態に変更されたとき
        /// </summary>
        public event EventHandler TbCanGoForwardChanged;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）の状態が変更されたとき
        /// </summary>
        public event EventHandler TbStatusTextChanged;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）のタイトルが変更されたとき
        /// </summary>
        public event EventHandler TbDocumentTitleChanged;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）のページ遷移が完了したとき
        /// </summary>
        public event WebBrowserNavigatedEventHandler TbNavigated;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）のページ遷移が開始される前のとき
        /// </summary>
        public event CancelEventHandler TbBeforeNavigate;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）のドキュメントの読み込みが完了し、ページ遷移が完了する前のとき
        /// </summary>
        public event WebBrowserDocumentCompletedEventHandler TbDocumentCompleted;

        /// <summary>
        /// 表示されているタブ（Webブラウザ）のドキュメントの読み込みが進行したとき
        /// </summary>
        public event WebBrowserProgressChangedEventHandler TbProgressChanged;

        #endregion

        #region "発生"
        /// <summary>
        /// BoonのDL要求
        /// </summary>
        /// <param name="_movieId"></param>
        protected void OnMovieDownloadRequired(object sender, string _movieId)
        {
            // Handlers receive the movie id wrapped in MovieDownloadRequiredEventArgs; with no
            // subscriber the request is dropped silently.
            if (MovieDownloadRequired != null)
            {
                MovieDownloadRequiredEventArgs e = new MovieDownloadRequiredEventArgs(_movieId);
                MovieDownloadRequired(sender, e);
            }
        }
        /// <summary>
        /// Webブラウザのページ遷移が完了したとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnDocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            // Like the other On methods, this checks for subscribers and raises the event on the
            // calling thread, passing the sender through unchanged.
            if (TbDocumentCompleted != null)
            {
                TbDocumentCompleted(sender, e);
            }
        }
        /// <summary>
        /// Webブラウザのタイトルが変更されたとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnDocumentTitleChanged(object sender, EventArgs e)
        {
            if (TbDocumentTitleChanged != null)
            {
                TbDocumentTitleChanged(sender, e);
            }
        }

        /// <summary>
        /// Webブラウザのページ遷移が完了したとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnNavigated(object sender, WebBrowserNavigatedEventArgs e)
        {
            if (TbNavigated != null)
            {
                TbNavigated(sender, e);
            }
        }

        /// <summary>
        /// Webブラウザのページ遷移する前段階のとき
        ///  otherパターンを展開
        /// </summary>
        /// <param name="e"></param>
        protected void OnBeforeNavitage(object sender, WebBrowserExtendedNavigatingEventArgs e)
        {
            // ==== URLパターンの判定 ====
            Match m = Regex_DownMovieLink.Match(e.Url);
            // Movie links are cancelled before outside subscribers see them, so TbBeforeNavigate
            // never fires for them.
            if (m.Success)
            {
                e.Cancel = true;
                OnMovieDownloadRequired(this, m.Groups["movieid"].Value);
                return;
            }
            if (TbBeforeNavigate != null)
            {
                // Subscribers can set Cancel on the shared arguments; the check below reads it,
                // and so does Browser_BeforeNavigate after this method returns.
                TbBeforeNavigate(sender, e);
            }
            // ==== ブラウザ遷移キャンセルの判定 ====
            if (e.Cancel)
            {
                // OwnerTabPage links the browser back to its page, so the page can be taken out of
                // core.
                TabBrowserPage p = ((WebBrowserEx)sender).OwnerTabPage;
                // A cancelled navigation in a tab whose browser has no Url yet would leave an
                // empty tab, so that tab is closed: a new tab opened to a cancelled address
                // disappears instead of remaining blank.
                if (p.Browser.Url == null)
                {
                    // Uses the page overload, which skips the lock check and the closed history;
                    // the page is then disposed here.
                    TbRemove(p);
                    p.Dispose();
                }
            }
        }

        /// <summary>
        /// Webブラウザの進捗状況を通知するとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnProgressChanged(object sender, WebBrowserProgressChangedEventArgs e)
        {
            if (TbProgressChanged != null)
            {
                TbProgressChanged(sender, e);
            }
        }

        /// <summary>
        /// Webブラウザの状態を通知するとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnStatusTextChanged(object sender, EventArgs e)
        {
            if (TbStatusTextChanged != null)
            {
                TbStatusTextChanged(sender, e);
            }
        }

        /// <summary>
        /// Webブラウザの「前に戻る」の状態を通知するとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnCanGoBackChanged(object sender, EventArgs e)
        {
            if (TbCanGoBackChanged != null)
            {
                TbCanGoBackChanged(sender, e);
            }
        }

        /// <summary>
        /// Webブラウザの「次に進む」の状態を通知するとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnCanGoForwardChanged(object sender, EventArgs e)
        {
            if (TbCanGoForwardChanged != null)
            {
                TbCanGoForwardChanged(sender, e);
            }
        }
        /// <summary>
        /// タブコントロール上のタブが変更されたとき
        /// </summary>
        /// <param name="e"></param>
        protected void OnSelectedIndexChanged(object sender, EventArgs e)
        {
            if (TbSelectedIndexChanged != null)
            {
                // For selection changes the sender is core.
                TbSelectedIndexChanged(sender, e);
            }
        }

#endregion

        #region メニューコントロール

        #region メニューのイベントなど
        /// <summary>
        /// メニューでの（対象とする）タブのインデックスを取得する
        /// </summary>
        public int ContextMenuTargetTab
        {
            get
            {
                // The tab under the cursor at the last mouse-down on the strip, or the selected
                // tab when that press hit no tab; menu commands act on this index. For example,
                // right-clicking tab 3 while tab 1 is selected makes Close act on tab 3.
                return menuFocusTab >= 0 ? menuFocusTab : TbSelectedIndex;
            }
        }
        #endregion

        #region メニュー初期化

        /// <summary>
        /// The menu fields are created in initializeContext, which the constructor calls before any
        /// event can reach their handlers.
        /// </summary>
        private ContextMenuStrip contextMenuStrip100_ForTab;
        private ToolStripMenuItem toolStripMenuItem101_CloseTab;
        private ToolStripMenuItem toolStripMenuItem102_CloseAllTabs;
        private ToolStripSeparator toolStripSeparator101;
        private ToolStripMenuItem toolStripMenuItem103_OpenNewTab;
        private ToolStripMenuItem toolStripMenuItem103_TabPageList;
        private ToolStripSeparator toolStripSeparator102;
        private ToolStripMenuItem toolStripMenuItem104_Refresh;
        private ToolStripMenuItem toolStripMenuItem105_RefreshAllLockedTabs;
        private ToolStripMenuItem toolStripMenuItem106_RefreshAllTabs;
        private ToolStripSeparator toolStripSeparator103;
        private ToolStripMenuItem toolStripMenuItem107_LockThisTab;
        private ToolStripSeparator toolStripSeparator104;
        private ToolStripMenuItem toolStripMenuItem108_CopyTitleAndUrl;
        private ToolStripMenuItem toolStripMenuItem109_CopyTitle;
        private ToolStripMenuItem toolStripMenuItem110_CopyUrl;

        /// <summary>
        /// −1 means no tab was under the cursor; only core_MouseDown writes this field.
        /// </summary>
        private int menuFocusTab = -1;

        // ==== コンテキストメニュー 初期化 ====
        private void initializeContext()
        {
            // 
            // contextMenuStrip100_ForTab
            // 
            this.contextMenuStrip100_ForTab = new ContextMenuStrip();

            this.toolStripMenuItem101_CloseTab = new ToolStripMenuItem();
            this.toolStripMenuItem102_CloseAllTabs = new ToolStripMenuItem();
            this.toolStripSeparator101 = new ToolStripSeparator();
            this.toolStripMenuItem103_OpenNewTab = new ToolStripMenuItem();
            this.toolStripMenuItem103_TabPageList = new ToolStripMenuItem();
            this.toolStripSeparator102 = new ToolStripSeparator();
            this.toolStripMenuItem104_Refresh = new ToolStripMenuItem();
            this.toolStripMenuItem105_RefreshAllLockedTabs = new ToolStripMenuItem();
            this.toolStripMenuItem106_RefreshAllTabs = new ToolStripMenuItem();
            this.toolStripSeparator103 = new ToolStripSeparator();
            this.toolStripMenuItem107_LockThisTab = new ToolStripMenuItem();
            this.toolStripSeparator104 = new ToolStripSeparator();
            this.toolStripMenuItem108_CopyTitleAndUrl = new ToolStripMenuItem();
            this.toolStripMenuItem109_CopyTitle = new ToolStripMenuItem();
            this.toolStripMenuItem110_CopyUrl = new ToolStripMenuItem();

            //
            this.contextMenuStrip100_ForTab.Items.AddRange(new ToolStripItem[] {
                this.toolStripMenuItem101_CloseTab,
                this.toolStripMenuItem102_CloseAllTabs,
                this.toolStripSeparator101,
                this.toolStripMenuItem103_OpenNewTab,
                this.toolStripMenuItem103_TabPageList,
                this.toolStripSeparator102,
                this.toolStripMenuItem104_Refresh,
                this.toolStripMenuItem105_RefreshAllLockedTabs,
                this.toolStripMenuItem106_RefreshAllTabs,
                this.toolStripSeparator103,
                this.toolStripMenuItem107_LockThisTab,
                this.toolStripSeparator104,
                this.toolStripMenuItem108_CopyTitleAndUrl,
                this.toolStripMenuItem109_CopyTitle,
                this.toolStripMenuItem110_CopyUrl});
            this.contextMenuStrip100_ForTab.Name = "contextMenuStrip100_ForTab";
            this.contextMenuStrip100_ForTab.Size = new System.Drawing.Size(261, 248);
            // Each time the menu opens, the Opening handler refreshes the lock check mark and
            // rebuilds the tab-list submenu.
            this.contextMenuStrip100_ForTab.Opening += new CancelEventHandler(contextMenuStrip100_ForTab_Opening);
            // 
            // toolStripMenuItem101_CloseTab
            // 
            this.toolStripMenuItem101_CloseTab.Name = "toolStripMenuItem101_CloseTab";
            // Closes ContextMenuTargetTab, respecting its lock.
            this.toolStripMenuItem101_CloseTab.ShortcutKeys = ((Keys)((Keys.W | Keys.Control)));
            this.toolStripMenuItem101_CloseTab.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem101_CloseTab.Text = "閉じる(&C)";
            toolStripMenuItem101_CloseTab.Click += new EventHandler(toolStripMenuItem101_CloseTab_Click);
            
            // 
            // toolStripMenuItem102_CloseAllTabs
            // 
            this.toolStripMenuItem102_CloseAllTabs.Name = "toolStripMenuItem102_CloseAllTabs";
            // Closes every unlocked tab.
            this.toolStripMenuItem102_CloseAllTabs.ShortcutKeys = ((Keys)((Keys.W | Keys.Shift | Keys.Control)));
            this.toolStripMenuItem102_CloseAllTabs.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem102_CloseAllTabs.Text = "すべてのタブを閉じる(&A)";
            toolStripMenuItem102_CloseAllTabs.Click += new EventHandler(toolStripMenuItem102_CloseAllTabs_Click);

            // 
            // toolStripSeparator101
            // 
            this.toolStripSeparator101.Name = "toolStripSeparator101";
            this.toolStripSeparator101.Size = new System.Drawing.Size(257, 6);
            // 
            // toolStripMenuItem103_OpenNewTab
            // 
            this.toolStripMenuItem103_OpenNewTab.Name = "toolStripMenuItem103_OpenNewTab";
            // Appends and selects a blank tab.
            this.toolStripMenuItem103_OpenNewTab.ShortcutKeys = ((Keys)((Keys.T | Keys.Control)));
            this.toolStripMenuItem103_OpenNewTab.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem103_OpenNewTab.Text = "新しいタブを開く(&N)";
            toolStripMenuItem103_OpenNewTab.Click += new EventHandler(toolStripMenuItem103_OpenNewTab_Click);
            
            // 
            // toolStripMenuItem103_TabPageList
            // 
            this.toolStripMenuItem103_TabPageList.Name = "toolStripMenuItem103_TabPageList";
            this.toolStripMenuItem103_TabPageList.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem103_TabPageList.Text = "開いているタブの一覧";
            // Clicks in the submenu reuse the page-list handler, which switches to the tab whose
            // index is the clicked item's Name.
            toolStripMenuItem103_TabPageList.DropDownItemClicked += new ToolStripItemClickedEventHandler(ctxMenuPageList_ItemClicked);
            // 
            // toolStripSeparator102
            // 
            this.toolStripSeparator102.Name = "toolStripSeparator102";
            this.toolStripSeparator102.Size = new System.Drawing.Size(257, 6);
            // 
            // toolStripMenuItem104_Refresh
            // 
            this.toolStripMenuItem104_Refresh.Name = "toolStripMenuItem104_Refresh";
            // F5 refreshes the selected tab, not the menu target.
            this.toolStripMenuItem104_Refresh.ShortcutKeys = Keys.F5;
            this.toolStripMenuItem104_Refresh.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem104_Refresh.Text = "最新の情報に更新(&R)";
            toolStripMenuItem104_Refresh.Click += new EventHandler(toolStripMenuItem104_Refresh_Click);
            // 
            // toolStripMenuItem105_RefreshAllLockedTabs
            // 
            this.toolStripMenuItem105_RefreshAllLockedTabs.Name = "toolStripMenuItem105_RefreshAllLockedTabs";
            // Refreshes only locked tabs, unlocking each one briefly.
            this.toolStripMenuItem105_RefreshAllLockedTabs.ShortcutKeys = ((Keys)((Keys.F5 | Keys.Control)));
            this.toolStripMenuItem105_RefreshAllLockedTabs.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem105_RefreshAllLockedTabs.Text = "すべてのロックしたタブを更新(&O)";
            toolStripMenuItem105_RefreshAllLockedTabs.Click += new EventHandler(toolStripMenuItem105_RefreshAllLockedTabs_Click);
            // 
            // toolStripMenuItem106_RefreshAllTabs
            // 
            this.toolStripMenuItem106_RefreshAllTabs.Name = "toolStripMenuItem106_RefreshAllTabs";
            // Refreshes every tab, asking for confirmation when three or more are open.
            this.toolStripMenuItem106_RefreshAllTabs.ShortcutKeys = ((Keys)((Keys.F5 | Keys.Shift | Keys.Control)));
            this.toolStripMenuItem106_RefreshAllTabs.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem106_RefreshAllTabs.Text = "すべてのタブを更新(&E)";
            toolStripMenuItem106_RefreshAllTabs.Click += new EventHandler(toolStripMenuItem106_RefreshAllTabs_Click);
            // 
            // toolStripSeparator103
            // 
            this.toolStripSeparator103.Name = "toolStripSeparator103";
            this.toolStripSeparator103.Size = new System.Drawing.Size(257, 6);
            // 
            // toolStripMenuItem107_LockThisTab
            // 
            this.toolStripMenuItem107_LockThisTab.Name = "toolStripMenuItem107_LockThisTab";
            this.toolStripMenuItem107_LockThisTab.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem107_LockThisTab.Text = "このタブをロック(&L)";
            // Toggles the target tab's lock; the check mark is set in the Opening handler.
            toolStripMenuItem107_LockThisTab.Click += new EventHandler(toolStripMenuItem107_LockThisTab_Click);
            // 
            // toolStripSeparator104
            // 
            this.toolStripSeparator104.Name = "toolStripSeparator104";
            this.toolStripSeparator104.Size = new System.Drawing.Size(257, 6);
            // 
            // toolStripMenuItem108_CopyTitleAndUrl
            // 
            this.toolStripMenuItem108_CopyTitleAndUrl.Name = "toolStripMenuItem108_CopyTitleAndUrl";
            this.toolStripMenuItem108_CopyTitleAndUrl.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem108_CopyTitleAndUrl.Text = "タイトルとURLをコピー(&B)";
            // The copy commands read from the target tab's browser.
            toolStripMenuItem108_CopyTitleAndUrl.Click += new EventHandler(toolStripMenuItem108_CopyTitleAndUrl_Click);
            // 
            // toolStripMenuItem109_CopyTitle
            // 
            this.toolStripMenuItem109_CopyTitle.Name = "toolStripMenuItem109_CopyTitle";
            this.toolStripMenuItem109_CopyTitle.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem109_CopyTitle.Text = "タイトルをコピー(&T)";
            toolStripMenuItem109_CopyTitle.Click += new EventHandler(toolStripMenuItem109_CopyTitle_Click);
            // 
            // toolStripMenuItem110_CopyUrl
            // 
            this.toolStripMenuItem110_CopyUrl.Name = "toolStripMenuItem110_CopyUrl";
            this.toolStripMenuItem110_CopyUrl.Size = new System.Drawing.Size(260, 22);
            this.toolStripMenuItem110_CopyUrl.Text = "URLをコピー(&U)";
            toolStripMenuItem110_CopyUrl.Click += new EventHandler(toolStripMenuItem110_CopyUrl_Click);
        }
        #endregion

        #region タブ右クリックメニュー


        private void contextMenuStrip100_ForTab_Opening(object sender, CancelEventArgs e)
        {
            // ==== 現在のコントロールの情報を反映する ====
            if (0 <= ContextMenuTargetTab && ContextMenuTargetTab < TbTabCount)
            {
                // The range check guards against a stale menuFocusTab after tabs were closed; when
                // the index is out of range the check mark is left as it was.
                toolStripMenuItem107_LockThisTab.Checked = TbGetTab(ContextMenuTargetTab).IsLocked;
            }
            // The submenu is emptied and refilled each time so it matches the current tabs. Its
            // items are the same objects as the page-list menu's, and adding them here moves them
            // into this submenu.
            toolStripMenuItem103_TabPageList.DropDownItems.Clear();
            // Passing true labels the tabs by document title.
            get_PageListMenu(toolStripMenuItem103_TabPageList.DropDownItems, true);
        }
        #region - Closeボタンなど -

        private void toolStripMenuItem101_CloseTab_Click(object sender, EventArgs e)
        {
            // Respects the lock, so a locked target tab stays open.
            TbRemove(ContextMenuTargetTab);
        }
        #endregion

        #region - Addボタンなど -

        private void toolStripMenuItem102_CloseAllTabs_Click(object sender, EventArgs e)
        {
            // Passing false leaves locked tabs open.
            TbClear(false);
        }
        private void toolStripMenuItem103_OpenNewTab_Click(object sender, EventArgs e)
        {
            // Appends and selects a blank tab.
            TbOpenNewWindow(blankUrl);
        }
        private void toolStripMenuItem104_Refresh_Click(object sender, EventArgs e)
        {
            TbSelectedBrowser.Refresh();
        }
        #endregion
        #region - 更新系のボタン -
        private void toolStripMenuItem105_RefreshAllLockedTabs_Click(object sender, EventArgs e)
        {
            for (int i = 0; i < TbTabCount; i++)
            {
                // Only locked tabs are refreshed here.
                if (TbGetTab(i).IsLocked)
                {
                    // The lock is cleared around Refresh so that, if the refresh raises
                    // BeforeNavigate, Browser_BeforeNavigate does not cancel it and open a copy in
                    // a new tab; the lock is set again right after.
                    TbGetTab(i).IsLocked = false;
                    TbGetBrowser(i).Refresh();
                    TbGetTab(i).IsLocked = true;
                }
            }
        }
        private void toolStripMenuItem106_RefreshAllTabs_Click(object sender, EventArgs e)
        {
            // The confirmation dialog appears when three or more tabs are open; Cancel aborts and
            // OK refreshes them all.
            int confirm_MoreThanThisCount = 3;
            if (TbTabCount >= confirm_MoreThanThisCount)
            {
                if (MessageBox.Show("表示中のタブを一度に更新しようとしています。\n" + "この操作は大きな負荷がかかる心配があります。\n\n本当に実行しますか？", "表示中のすべてのタブの更新", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) == DialogResult.Cancel)
                {
                    return;
                }
            }

            for (int i = 0; i < TbTabCount; i++)
            {
                
                    // Refreshes locked tabs too, without clearing their lock.
                    TbGetBrowser(i).Refresh();
                
            }
        }
        #endregion

        private void toolStripMenuItem107_LockThisTab_Click(object sender, EventArgs e)
        {
            // Uses ContextMenuTargetTab, so the right-clicked tab is toggled even when another tab
            // is selected.
            TbGetTab(ContextMenuTargetTab).IsLocked = !TbGetTab(ContextMenuTargetTab).IsLocked;
        }
        private void toolStripMenuItem108_CopyTitleAndUrl_Click(object sender, EventArgs e)
        {
            // Title and URL go on two lines separated by "\n"; Url.ToString requires the browser
            // to have navigated.
            Clipboard.SetText( TbGetBrowser(ContextMenuTargetTab).DocumentTitle + "\n" + TbGetBrowser(ContextMenuTargetTab).Url.ToString());
        }
        private void toolStripMenuItem109_CopyTitle_Click(object sender, EventArgs e)
        {
            Clipboard.SetText(TbGetBrowser(ContextMenuTargetTab).DocumentTitle);
        }
        private void toolStripMenuItem110_CopyUrl_Click(object sender, EventArgs e)
        {
            Clipboard.SetText(TbGetBrowser(ContextMenuTargetTab).Url.ToString());
        }
        #endregion
        #endregion

        #region ---- Pageリストメニュー（ボタンではない） ----
        /// <summary>
        /// The page-list menu and its items live as long as the control and are refilled each time
        /// the menu opens.
        /// </summary>
        ContextMenuStrip ctxMenuPageList;
        private ToolStripSeparator tsctxmenuSeparate1 = new ToolStripSeparator();
        private ToolStripSeparator tsctxmenuSeparate2 = new ToolStripSeparator();
        ToolStripMenuItem tsmiPageListOpenNewTab;
        /// <summary>
        /// One reusable item for each possible tab, named by its index.
        /// </summary>
        List<ToolStripMenuItem> tsmiPageLists;
        /// <summary>
        /// 開いているタブのリスト
        /// </summary>
        private void initializePageList()
        {
            ctxMenuPageList = new ContextMenuStrip();
            tsctxmenuSeparate1 = new ToolStripSeparator();
            tsctxmenuSeparate2 = new ToolStripSeparator();
            // The separators are named −1, so the shared click handlers parse a number that
            // matches no tab and no command.
            tsctxmenuSeparate1.Name = (-1).ToString();
            tsctxmenuSeparate2.Name = (-1).ToString();
            ctxMenuPageList.ItemClicked += new ToolStripItemClickedEventHandler(ctxMenuPageList_ItemClicked);
            ctxMenuPageList.Opening += new CancelEventHandler(ctxMenuPageList_Opening);
            // Exactly maxTabCount items are made, one per tab slot; get_PageListMenu indexes this
            // list by tab index.
            tsmiPageLists = new List<ToolStripMenuItem>(maxTabCount);
            for (int i = 0; i < maxTabCount; i++)
            {
                tsmiPageLists.Add(new ToolStripMenuItem());
                // The Name carries the tab index, which ctxMenuPageList_ItemClicked reads back
                // with int.Parse.
                tsmiPageLists[i].Name = i.ToString();
            }
            //
            tsmiPageListOpenNewTab = new ToolStripMenuItem();
            tsmiPageListOpenNewTab.Text = "新しいタブを開く";
            // −10 is the code that ctxMenuPageList_ItemClicked treats as "open a new tab".
            tsmiPageListOpenNewTab.Name = (-10).ToString();
            tsmiPageListOpenNewTab.Image = Resources.document.ToBitmap();
            tsmiPageListOpenNewTab.ShowShortcutKeys = true;
        }
        /// <summary>
        /// メニューのリストを作成する
        /// </summary>
        /// <param name="target_">メニューの要素</param>
        /// <param name="useTitle_">タイトルを使う場合はTrue それ以外はURLを使う</param>
        private void get_PageListMenu(ToolStripItemCollection target_, bool useTitle_)
        {
            // Fills the given collection with one item per open tab, in tab order, and checks the
            // item for the selected tab; the caller clears the collection first.
            for (int i = 0; i < TbTabCount; i++)
            {
                // With useTitle_ false the URL is shown instead, which requires every browser to
                // have a Url.
                tsmiPageLists[i].Text = useTitle_ ? TbGetBrowser(i).DocumentTitle : TbGetBrowser(i).Url.ToString();
                tsmiPageLists[i].Checked = (TbSelectedIndex == i);
                target_.Add(tsmiPageLists[i]);
            }
        }
        /// <summary>
        /// Rebuilt on every opening: the new-tab command, a separator, then the tabs.
        /// </summary>
        private void ctxMenuPageList_Opening(object sender, CancelEventArgs e)
        {
            bool useTitle_ = true;
            ctxMenuPageList.Items.Clear();
            // The new-tab item is added before the separator and the tab items.
            ctxMenuPageList.Items.Add(tsmiPageListOpenNewTab);
            ctxMenuPageList.Items.Add(tsctxmenuSeparate1);
            get_PageListMenu(ctxMenuPageList.Items, useTitle_);
        }
        private void ctxMenuPageList_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            // Every item in this menu or in the tab submenu has a numeric Name: tab indexes 0 to
            // 31, −1 for separators and −10 for the new-tab command.
            int index = int.Parse(e.ClickedItem.Name);
            // An index beyond the current tab count is ignored.
            if (0 <= index && index < TbTabCount)
            {
                TbSelectedIndex = index;
            }
            else if (index == -10)
            {
                // −10 opens a blank tab at the end and selects it.
                TbOpenNewWindow(blankUrl);
            }
        }
        #endregion

        #region "ClosedTabHistory"

        // ==== 閉じたタブを復元する ====
        private ContextMenuStrip ctxCloseHistory;
        ToolStripMenuItem tsmiCloseHistoryHeader;
        List<ToolStripMenuItem> tsmiCloseHistory;
        /// <summary>
        /// Closed tabs as title-to-URL pairs, newest first; the list's Capacity is fixed at
        /// maxClosedTabHistory and serves as the cap.
        /// </summary>
        List<KeyValuePair<string, string>> closedTabHistory;
        private int maxClosedTabHistory = 10;

        /// <summary>
        /// Closedの履歴を取り出す
        /// </summary>
        public KeyValuePair<string, string> GetRecentClosed(int offset)
        {
            // Offset 0 is the most recently closed tab; any offset outside 0 to Count−1 throws
            // ArgumentException.
            if (0 <= offset && offset < closedTabHistory.Count)
            {
                return closedTabHistory[offset];
            }
            else
            {
                throw new ArgumentException("TabBrowser::GetRecentClosedの引数が不正です");
            }
        }
        /// <summary>
        /// Closedの履歴の数を取り出す
        /// </summary>
        public int RecentclosedTabCount { get { return closedTabHistory.Count; } }

        private void initiaizeClosedHistory()
        {
            // The limit is carried by Capacity, not Count: set_ClosedTabHistory removes an entry
            // before inserting once Count reaches Capacity, so the list never grows and Capacity
            // stays 10.
            closedTabHistory = new List<KeyValuePair<string, string>>(maxClosedTabHistory);
            ctxCloseHistory = new ContextMenuStrip();
            ctxCloseHistory.ShowItemToolTips = true;
            tsmiCloseHistoryHeader = new ToolStripMenuItem();
            tsmiCloseHistoryHeader.Text = "最近閉じたタブの一覧";
            // The header is disabled so it cannot be clicked.
            tsmiCloseHistoryHeader.Enabled = false;
            tsmiCloseHistory = new List<ToolStripMenuItem>(maxClosedTabHistory);
            // Capacity is 10 here and Count starts at 0, so the loop makes one menu item per
            // history slot, named 0 to 9.
            for (int i = 0; i < tsmiCloseHistory.Capacity; i++)
            {
                ToolStripMenuItem tsmiCloseHistoryTabMenu = new ToolStripMenuItem();
                tsmiCloseHistoryTabMenu.Name = i.ToString();
                tsmiCloseHistory.Add(tsmiCloseHistoryTabMenu);
            }
            ctxCloseHistory.Opening += new CancelEventHandler(ctxCloseHistory_Opening);
            ctxCloseHistory.ItemClicked += new ToolStripItemClickedEventHandler(ctxCloseHistory_ItemClicked);
        }

        private void ctxCloseHistory_Opening(object sender, CancelEventArgs e)
        {
            ctxCloseHistory.Items.Clear();
            // The header and separator come first; the separator shares the −1 name, which the
            // click handler ignores.
            ctxCloseHistory.Items.Add(tsmiCloseHistoryHeader);
            ctxCloseHistory.Items.Add(tsctxmenuSeparate2);
            for (int i = 0; i < closedTabHistory.Count; i++)
            {
                // Item i shows the title of history entry i, with its URL as the tooltip.
                tsmiCloseHistory[i].Text = closedTabHistory[i].Key;
                tsmiCloseHistory[i].ToolTipText = closedTabHistory[i].Value;
                ctxCloseHistory.Items.Add(tsmiCloseHistory[i]);
            }
        }

        private void ctxCloseHistory_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            // ==== itemの番号を取り出してタブで開く ====
            int itemi = int.Parse(e.ClickedItem.Name);
            // Negative names, such as the separator's, are ignored; entry itemi is reopened in a
            // new, selected tab and then dropped from the history.
            if (itemi >= 0)
            {
                // Opening goes through the string overload, so the stored URL text is parsed
                // again.
                TbOpenNewWindow(closedTabHistory[itemi].Value);
                // The index refers to the list as it was when the menu opened; removing an entry
                // shifts later entries down, and the menu is rebuilt on its next opening.
                closedTabHistory.RemoveAt(itemi);
            }
        }

        // タブを閉じたときにタブの連想配列を作る
        private void set_ClosedTabHistory(string _title, string _url)
        {
            // When the list holds maxClosedTabHistory entries, the oldest (last) entry is dropped
            // first. With 10 entries, closing another tab removes entry 9 and inserts the new one
            // at 0, which keeps the count at 10.
            if (closedTabHistory.Count == closedTabHistory.Capacity)
            {
                closedTabHistory.RemoveAt(closedTabHistory.Count - 1);
            }
            // The newest entry goes to position 0, so index 0 is always the latest closed tab.
            closedTabHistory.Insert(0, new KeyValuePair<string, string>(_title, _url));
        }

        private void remove_LatestClosedTabHistory()
        {
            // Precondition: at least one entry must exist, because RemoveAt(0) on an empty list
            // throws ArgumentOutOfRangeException.
            closedTabHistory.RemoveAt(0);
        }
        // 最後に閉じたタブのURLを取得する
        private string get_LatestClosedTabHistory()
        {
            // Returns an empty string when nothing has been closed yet.
            if (closedTabHistory.Count > 0)
            {
                return closedTabHistory[0].Value;
            }
            else
            {
                return string.Empty;
            }
        }
        #endregion
    }
}
