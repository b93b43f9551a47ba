/*
 * Wraps the travel log (back and forward history) of a WebBrowser control's ActiveX instance. The
 * constructor gets the log once through a COM service query and keeps it in travelLog until
 * Dispose releases it. EnumEntries walks a COM enumerator one entry at a time, copies each entry's
 * title and URL into a managed TravelLogEntry and releases the COM entry at once, so callers get
 * plain objects. TravelTo, InsertEntry, GetCount, GetRelativeEntry and RemoveEntry pass straight
 * to the same travelLog, so they only work between a successful constructor and Dispose.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace TabBrowser
{
    public class ExHtmlHistory : IDisposable
    {
        private const Int32 S_OK = 0;
        /// <summary>
        /// EnumEntries treats this return from the travel log as "nothing to enumerate" and returns
        /// null.
        /// </summary>
        private const Int32 S_FALSE = 1;
        /// <summary>遷移ログのインターフェイス</summary>
        private ITravelLogStg travelLog;
        /// <summary>
        /// Set by the first Dispose call so the travel log is released at most once.
        /// </summary>
        private bool disposedValue = false;

        public ExHtmlHistory(WebBrowser browser)
        {
            // A null browser is rejected before its ActiveX instance is touched.
            if (browser == null)
                throw new System.NullReferenceException();

            IServiceProvider sp = null;
            Object obj = null;

            // Service and interface identifiers passed to QueryService; the object it returns is
            // cast to ITravelLogStg below.
            Guid IName_guid  = new Guid("7EBFDD80-AD18-11d3-A4C5-00C04F72D6B8");
            Guid ITTravel_guid = new Guid("7EBFDD80-AD18-11d3-A4C5-00C04F72D6B8");

            // If the ActiveX instance or the returned object does not implement the expected
            // interface, the cast throws and no ExHtmlHistory is built.
            sp = (IServiceProvider)browser.ActiveXInstance;
            sp.QueryService(ref IName_guid, ref ITTravel_guid, out obj);
            travelLog = (ITravelLogStg)obj;
        }

        /// <summary>
        /// 遷移ログを列挙します
        /// </summary>
        /// <param name="flags">遷移ログの取得位置</param>
        /// <param name="maxEntries">遷移ログの取得限界</param>
        /// <returns></returns>
        public TravelLogEntry[] EnumEntries(TLENUMF flags, int maxEntries)
        {
            try
            {
                // The capacity is the cap itself, e.g. 10 from WebBrowserEx's menus, so the list
                // never grows past it.
                List<TravelLogEntry> result = new List<TravelLogEntry>(maxEntries);
                IEnumTravelLogEntry enumEntry = null;
                int iFetch = 0;

                // With no enumerator the caller gets null, the same value it gets on any exception
                // below.
                if (travelLog.EnumEntries(flags, ref enumEntry) == S_FALSE)
                    return null;

                // Stops at maxEntries even if the log holds more; with maxEntries 10 and 15
                // entries in that direction, only 10 are returned.
                while (result.Count < maxEntries)
                {
                    ITravelLogEntry iTravLog = null;
                    // Fetches one entry per call; a null entry means the enumerator is exhausted.
                    enumEntry.Next(1, out iTravLog, out iFetch);

                    if (iTravLog == null)
                        break;

                    result.Add(new TravelLogEntry(iTravLog));

                    // The title and URL were already copied into the TravelLogEntry, so the COM
                    // entry can be released right away.
                    Marshal.ReleaseComObject(iTravLog);
                }

                Marshal.ReleaseComObject(enumEntry);

                return result.ToArray();
            }
            catch (Exception err)
            {
                // Any failure, including a COM exception, is written to debug output and reported
                // as null rather than thrown.
                System.Diagnostics.Debug.WriteLine("ExHtmlEntry::EnumEntries / " + err.Message);
                return null;
            }
        }

        /// <summary>
        /// 指定した位置の遷移ログに遷移
        /// </summary>
        /// <param name="offset">遷移位置のオフセット</param>
        public void TravelTo(int offset)
        {
            ITravelLogEntry item = null;
            // offset is relative to the current page: negative goes back, positive forward, e.g.
            // -1 is one step back. The entry is only needed for the TravelTo call and is released
            // after it.
            this.travelLog.GetRelativeEntry(offset, out item);
            this.travelLog.TravelTo(item);
            Marshal.ReleaseComObject(item);
        }

        /// <summary>
        /// 遷移ログにURLを挿入する
        /// </summary>
        /// <param name="url">遷移先のURL</param>
        /// <param name="title">遷移先のタイトル</param>
        /// <param name="travelLogEntry">IITravelLogEntry</param>
        /// <param name="prepend">trueなら前、falseなら後ろに挿入する</param>
        public ITravelLogEntry InsertEntry(string url, string title, ITravelLogEntry travelLogEntry, bool prepend)
        {
            ITravelLogEntry item = null;

            // prepend chooses whether the new entry goes before or after travelLogEntry; the
            // created entry is returned to the caller without being released here.
            this.travelLog.CreateEntry(url, title, travelLogEntry, prepend, out item);

            return item;

        }

        /// <summary>
        /// 指定したTravelLogのフラグ情報の数を返す
        /// </summary>
        /// <param name="flags">TravelLogのフラッグ</param>
        /// <returns>数</returns>
        public int GetCount(TLENUMF flags)
        {
            int count = 0;

            // flags selects which part of the log is counted, e.g. TLEF_RELATIVE_BACK for the
            // entries behind the current page.
            this.travelLog.GetCount(flags, out count);

            return count;
        }

        /// <summary>
        /// 指定の位置順に遷移先のURLのエントリを返す
        /// </summary>
        /// <param name="offset">検索位置の増減</param>
        /// <returns>IITravelLogEntry</returns>
        public ITravelLogEntry GetRelativeEntry(int offset)
        {
            ITravelLogEntry item = null;

            // Unlike TravelTo, the entry is returned unreleased, so releasing it is left to the
            // caller.
            this.travelLog.GetRelativeEntry(offset, out item);

            return item;
        }

        /// <summary>
        /// 遷移ログからエントリを削除する
        /// </summary>
        /// <param name="travelLogEntry">IITravelLogEntry</param>
        public void RemoveEntry(ITravelLogEntry travelLogEntry)
        {
            this.travelLog.RemoveEntry(travelLogEntry);
        }

        // このコードは、破棄可能なパターンを正しく実装するために追加されました。
        protected virtual void Dispose(bool disposing)
        {
            // Releases the travel log whatever the disposing argument is; the flag set below turns
            // a second call into a no-op.
            if (!this.disposedValue)
            {
                if (this.travelLog != null)
                {
                    Marshal.ReleaseComObject(this.travelLog);
                }
            }
            this.disposedValue = true;
        }

        // このコードは、破棄可能なパターンを正しく実装するために追加されました。
        public void Dispose()
        {
            // このコードを変更しないでください。クリーンアップ コードを上の Dispose(bool disposing) に記述します。
            Dispose(true);
            GC.SuppressFinalize(this);
        }

    }

    /// <summary>
    /// 遷移ログのエントリ（タイトルとURL）
    /// </summary>
    public class TravelLogEntry
    {
        private const int S_OK = 0;
        private String title;
        private String url;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="iTravLog">遷移ログのエントリ</param>
        public TravelLogEntry(ITravelLogEntry iTravLog)
        {
            IntPtr ptr = IntPtr.Zero;
            // GetTitle hands back a COM-allocated Unicode string; it is copied into a managed
            // string and the buffer freed with FreeCoTaskMem. If the call does not return S_OK,
            // title stays null.
            if (iTravLog.GetTitle(out ptr) == S_OK)
            {
                this.title = Marshal.PtrToStringUni(ptr);
                Marshal.FreeCoTaskMem(ptr);
            }

            // Same pattern for the URL; ptr can be reused because the title buffer was already
            // freed.
            if (iTravLog.GetURL(out ptr) == S_OK)
            {
                this.url = Marshal.PtrToStringUni(ptr);
                Marshal.FreeCoTaskMem(ptr);
            }
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_title">タイトル</param>
        /// <param name="_url">URL</param>
        public TravelLogEntry(String _title, String _url)
        {
            this.title = _title;
            this.url = _url;
        }

        /// <summary>
        /// タイトル
        /// </summary>
        public String Title
        {
            get { return this.title; }
            set { this.title = value; }
        }

        /// <summary>
        /// URL
        /// </summary>
        public String Url
        {
            get { return this.url; }
            set { this.url = value; }
        }

        public override string ToString()
        {
            // Renders as title(url), e.g. title Top and url x give Top(x); a null field prints as
            // empty.
            return string.Format("{0}({1})", this.title, this.url);
        }
    }
}
