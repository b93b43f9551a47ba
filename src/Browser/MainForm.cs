using System.Windows.Forms;

namespace Browser
{
    /// <summary>
    /// Main window: a browser that opens the home page of the settings it is given.
    /// </summary>
    public class MainForm : Form
    {
        private WebBrowser webBrowser;

        public MainForm(BoonSerializableConfig boonConfig)
        {
            webBrowser = new WebBrowser();
            webBrowser.Dock = DockStyle.Fill;
            Controls.Add(webBrowser);
            webBrowser.Navigate(boonConfig.homeUrl);
        }

        /// <summary>
        /// The address of the page the browser shows.
        /// </summary>
        public string getCurrentURL()
        {
            return webBrowser.Url.ToString();
        }
    }
}
