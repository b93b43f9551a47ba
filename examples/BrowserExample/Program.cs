using System;
using System.Windows.Forms;
using Browser;

namespace BrowserExample
{
    /// <summary>
    /// Does the host program's part for the Browser library: loads the settings, shows the main
    /// window for them and opens the settings dialog over it.
    /// </summary>
    static class Program
    {
        [STAThread]
        static void Main()
        {
            BoonSerializableConfig config = new BoonSerializableConfig();
            config.deserializeConfigValue();
            MainForm mainForm = new MainForm(config);
            mainForm.Shown += delegate { new SettingsForm(config).ShowDialog(mainForm); };
            Application.Run(mainForm);
        }
    }
}
