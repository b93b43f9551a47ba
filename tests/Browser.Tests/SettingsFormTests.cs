/*
 * Drives the settings dialog through its private controls, found by reflection, and checks what OK
 * saves or rejects and what the current-page button copies from the main window. Each test gets a
 * fresh shown dialog and a new temporary folder. The settings file beside the application is
 * deleted before and after each test.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Browser;
using Xunit;

public class SettingsFormTests : IDisposable
{
    private static readonly string ConfigFile = Path.Combine(Application.StartupPath, "boonConfig.xml");
    private readonly string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
    private readonly SettingsForm form = new SettingsForm(new BoonSerializableConfig());

    public SettingsFormTests()
    {
        // Deleting first means that, after a rejected OK, a missing file shows this OK wrote
        // nothing rather than that no earlier run left one.
        File.Delete(ConfigFile);
        form.Show();
    }

    public void Dispose()
    {
        if (!form.IsDisposed) form.Close();
        File.Delete(ConfigFile);
    }

    private static object Part(object target, string name)
    {
        // Reads a private instance field by name; an unknown name makes GetField return null, and
        // the call then fails with NullReferenceException.
        return target.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(target);
    }

    private void Enter(string saveFolder, string connections, string homeUrl)
    {
        ((TextBox)Part(form, "textBox102_SaveFolder")).Text = saveFolder;
        ((TextBox)Part(form, "textBox103_MaxDownloadConnections")).Text = connections;
        ((TextBox)Part(form, "textBox101_HomeUrl")).Text = homeUrl;
    }

    /// <summary>Clicks OK, closing from a timer every message box that it shows; returns how many.</summary>
    private int ClickOk()
    {
        int shown = 0;
        // A timer is needed because PerformClick does not return while a modal form is open, and
        // timer ticks still run on that modal loop; each tick closes at most one form.
        Timer timer = new Timer { Interval = 50 };
        timer.Tick += delegate
        {
            foreach (Form open in Application.OpenForms)
                if (open != form && open.Modal) { shown++; open.Close(); break; }
        };
        timer.Start();
        ((Button)Part(form, "button001_Ok")).PerformClick();
        timer.Dispose();
        return shown;
    }

    [Fact]
    public void OkWithValidValuesSavesThemForTheNextLoad()
    {
        Enter(folder, "2", "http://home.example/");
        ((CheckBox)Part(form, "checkBox301_IsAutoLoginEnabled")).Checked = true;
        ((TextBox)Part(form, "textBox301_LoginMailAddress")).Text = "me@home.example";
        ((TextBox)Part(form, "textBox302_LoginPassword")).Text = "secret1";
        Assert.Equal(0, ClickOk());
        Assert.True(form.IsDisposed);
        // The file must not hold the password as typed, yet loading it gives the typed password
        // back, so it is stored in another form.
        Assert.DoesNotContain("secret1", File.ReadAllText(ConfigFile));
        BoonSerializableConfig loaded = new BoonSerializableConfig();
        loaded.deserializeConfigValue();
        Assert.Equal(folder, loaded.saveFolderPath);
        Assert.Equal(2, loaded.maxDownloadConnections);
        Assert.Equal("http://home.example/", loaded.homeUrl);
        Assert.Equal("secret1", loaded.loginPassword);
    }

    [Theory]
    [InlineData("", "1")]
    [InlineData("/no/such/folder", "1")]
    [InlineData(null, "4")]
    [InlineData(null, "12")]
    public void OkWithAnInvalidValueKeepsTheDialogOpenAndSavesNothing(string saveFolder, string connections)
    {
        Enter(saveFolder ?? folder, connections, "http://home.example/");
        // Each case has one invalid value, an empty or missing folder or a connection count of 4
        // or 12 with a valid folder, and each must be reported exactly once.
        Assert.Equal(1, ClickOk());
        Assert.False(form.IsDisposed);
        Assert.False(File.Exists(ConfigFile));
    }

    [Fact]
    public void UseCurrentPageAsHomeTakesTheAddressTheMainWindowShows()
    {
        // The script is run with the argument 0, and its first line of output is taken as the port
        // it serves on.
        Process sites = Process.Start(new ProcessStartInfo("python3", "\"" + Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/sites/serve.py")) + "\" 0") { UseShellExecute = false, RedirectStandardOutput = true });
        try
        {
            Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" + sites.StandardOutput.ReadLine());
            Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit");
            BoonSerializableConfig config = new BoonSerializableConfig { homeUrl = "http://www.submitsite.example/submit.php" };
            using (MainForm main = new MainForm(config))
            using (SettingsForm settings = new SettingsForm(config))
            {
                bool loaded = false;
                ((WebBrowser)main.Controls[0]).DocumentCompleted += delegate { loaded = true; };
                main.Show();
                // Pumps messages for up to 20 seconds so that the posted load events can run and
                // DocumentCompleted can fire; the test goes on even if it never did.
                for (DateTime until = DateTime.Now.AddSeconds(20); !loaded && DateTime.Now < until;) Application.DoEvents();
                settings.Show(main);
                ((Button)Part(settings, "button101_UseCurrentPageAsHome")).PerformClick();
                Assert.Equal("http://www.submitsite.example/submit.php", ((TextBox)Part(settings, "textBox101_HomeUrl")).Text);
            }
        }
        finally
        {
            sites.Kill();
        }
    }
}
