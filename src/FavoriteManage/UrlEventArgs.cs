using System;

namespace FavoriteManage
{
    /// <summary>
    /// URL変更通知イベント
    /// </summary>
    public class UrlEventArgs : EventArgs
    {
        /// <summary>
        /// 変更後のURL
        /// </summary>
        private string _url;

        /// <summary>
        /// 新ウィンドウの有無
        /// </summary>
        private Boolean _newwin;

        /// <summary>
        /// 変更後のURL取得
        /// </summary>
        public string Url
        {
            get { return _url; }
        }

        /// <summary>
        /// 新ウィンドウ有効無効
        /// </summary>
        public Boolean NewWindow
        {
            get { return _newwin; }
        }

        /// <summary>
        /// 各イベントに設定
        /// </summary>
        /// <param name="url"></param>
        /// <param name="newwindow"></param>
        public UrlEventArgs(string url, Boolean newwindow)
        {
            _url = url;
            _newwin = newwindow;
        }
    }
}
