/*
 * Shows the settings held in a shared BoonSerializableConfig and lets the user edit them. The
 * public constructor copies every config value into the controls. OK runs isFormValid, then
 * updateConfigValue writes the controls back into the same config object the caller passed,
 * serializeConfigValue saves it, and the form closes itself. Cancel closes without writing
 * anything back. The browse buttons only fill text boxes from file or folder dialogs, and the
 * validated text then reaches the config on OK.
 */
using System;
using System.ComponentModel;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.IO;

namespace Browser
{
    public partial class SettingsForm : Form
    {
        /// <summary>
        /// Builds the controls without a config and can only be called from inside the class, so
        /// boonConfig_ stays null here.
        /// </summary>
        private SettingsForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The config is held by reference, so edits accepted with OK change the caller's object in
        /// place. InitializeComponent must run before setConfigValue, because the controls it fills
        /// do not exist until then.
        /// </summary>
        public SettingsForm(BoonSerializableConfig boonConfig)
        {
            this.boonConfig_ = boonConfig;

            InitializeComponent();

            // 設定値を表示
            setConfigValue();
        }

        /// <summary>
        /// Copies each config value into its control. Numbers are shown through ToString. Each
        /// radio pair is set from one bool and its negation, so exactly one button of the pair is
        /// checked.
        /// </summary>
        private void setConfigValue()
        {
            // The combo box holds three items, so startUpStatus must be between -1 and 2, or
            // setting SelectedIndex throws ArgumentOutOfRangeException.
            comboBox101_StartUpStatus.SelectedIndex = boonConfig_.startUpStatus;
            textBox101_HomeUrl.Text = boonConfig_.homeUrl;
            textBox102_SaveFolder.Text = boonConfig_.saveFolderPath;
            textBox103_MaxDownloadConnections.Text = boonConfig_.maxDownloadConnections.ToString();

            textBox201_MaxTabTitleTextCount.Text = boonConfig_.maxTitleTextCount.ToString();
            checkBox201_IsTitleStringDeleted.Checked = boonConfig_.isTitleStringDeleted;
            textBox202_DeleteTitleString.Text = boonConfig_.deleteTitleString;
            textBox203_HistoryExpireDate.Text = boonConfig_.historyExpiredDate.ToString();
            radioButton201_DefaultBrowser.Checked = boonConfig_.isDefaultBrowserProgram;
            radioButton202_ExternalBrowser.Checked = !boonConfig_.isDefaultBrowserProgram;
            textBox204_BrowserProgram.Text = boonConfig_.browserProgram;

            checkBox301_IsAutoLoginEnabled.Checked = boonConfig_.isAutoLoginEnabled;
            textBox301_LoginMailAddress.Text = boonConfig_.loginMailAddress;
            textBox302_LoginPassword.Text = boonConfig_.loginPassword;

            radioButton401_PlaySwfOnLocalPlayer.Checked = boonConfig_.isSwfPlayedOnLocalPlayer;
            radioButton402_PlaySwfOnBrowser.Checked = !boonConfig_.isSwfPlayedOnLocalPlayer;
            textBox401_SwfPlayerProgram.Text = boonConfig_.swfPlayerProgram;

            radioButton501_DefalutProxy.Checked = boonConfig_.isDefaultProxy;
            radioButton502_SpecifyProxy.Checked = !boonConfig_.isDefaultProxy;
            textBox501_ProxyAddress.Text = boonConfig_.proxyAddress;
            textBox502_ProxyPort.Text = boonConfig_.proxyPort;
            textBox503_ProxyException.Text = boonConfig_.proxyException;
            checkBox501_InvokeProxyAtStartUp.Checked = boonConfig_.isLocalProxyInvokedAtStartUp;
            textBox504_LocalProxyProgram.Text = boonConfig_.localProxyProgram;
            textBox505_LocalProxyProgramInvokeWaitSeconds.Text = boonConfig_.localProxyProgramInvokeWaitSeconds.ToString();

            checkBox601_IsKeyAddedToFilename.Checked = boonConfig_.isKeyAddedToFilename;
            checkBox602_IsAllSaveTreeExpandAtStartUp.Checked = boonConfig_.isAllSaveTreeExpandAtStartUp;
            checkBox603_IsAllColumnSelectedInDownloadList.Checked = boonConfig_.isAllColumnSelectedInDownloadList;
            checkBox604_HideErrorWhileDownloading.Checked = boonConfig_.hideErrorWhileDownloading;
            checkBox605_IsMouseWheelEffectedUnderCursor.Checked = boonConfig_.isMouseWheelEffectedUnderCursor;
        }

        /// <summary>
        /// Reverses setConfigValue. Each radio pair is stored as the single bool of its first
        /// button. The int.Parse calls throw FormatException on empty or non-digit text, so this
        /// must run only after isFormValid has returned true, as the OK handler does.
        /// </summary>
        private void updateConfigValue()
        {
            boonConfig_.startUpStatus = comboBox101_StartUpStatus.SelectedIndex;
            boonConfig_.homeUrl = textBox101_HomeUrl.Text;
            boonConfig_.saveFolderPath = textBox102_SaveFolder.Text;
            // isFormValid has already limited this text to one digit from 1 to 3, so "2" becomes
            // 2.
            boonConfig_.maxDownloadConnections = int.Parse(textBox103_MaxDownloadConnections.Text);

            // The text is digits only at this point. MaxLength 3 caps typed input at 999; the
            // history and wait-time boxes allow five digits, up to 99999, which still fits an int.
            boonConfig_.maxTitleTextCount = int.Parse(textBox201_MaxTabTitleTextCount.Text);
            boonConfig_.isTitleStringDeleted = checkBox201_IsTitleStringDeleted.Checked;
            boonConfig_.deleteTitleString = textBox202_DeleteTitleString.Text;
            boonConfig_.historyExpiredDate = int.Parse(textBox203_HistoryExpireDate.Text);
            boonConfig_.isDefaultBrowserProgram = radioButton201_DefaultBrowser.Checked;
            boonConfig_.browserProgram = textBox204_BrowserProgram.Text;

            boonConfig_.isAutoLoginEnabled = checkBox301_IsAutoLoginEnabled.Checked;
            boonConfig_.loginMailAddress = textBox301_LoginMailAddress.Text;
            boonConfig_.loginPassword = textBox302_LoginPassword.Text;

            boonConfig_.isSwfPlayedOnLocalPlayer = radioButton401_PlaySwfOnLocalPlayer.Checked;
            boonConfig_.swfPlayerProgram = textBox401_SwfPlayerProgram.Text;

            boonConfig_.isDefaultProxy = radioButton501_DefalutProxy.Checked;
            boonConfig_.proxyAddress = textBox501_ProxyAddress.Text;
            boonConfig_.proxyPort = textBox502_ProxyPort.Text;
            boonConfig_.proxyException = textBox503_ProxyException.Text;
            boonConfig_.isLocalProxyInvokedAtStartUp = checkBox501_InvokeProxyAtStartUp.Checked;
            boonConfig_.localProxyProgram = textBox504_LocalProxyProgram.Text;
            boonConfig_.localProxyProgramInvokeWaitSeconds = int.Parse(textBox505_LocalProxyProgramInvokeWaitSeconds.Text);

            boonConfig_.isKeyAddedToFilename = checkBox601_IsKeyAddedToFilename.Checked;
            boonConfig_.isAllSaveTreeExpandAtStartUp = checkBox602_IsAllSaveTreeExpandAtStartUp.Checked;
            boonConfig_.isAllColumnSelectedInDownloadList = checkBox603_IsAllColumnSelectedInDownloadList.Checked;
            boonConfig_.hideErrorWhileDownloading = checkBox604_HideErrorWhileDownloading.Checked;
            boonConfig_.isMouseWheelEffectedUnderCursor = checkBox605_IsMouseWheelEffectedUnderCursor.Checked;
        }

        /// <summary>
        /// Checks the fields roughly in tab order and stops at the first failure. It shows a
        /// message, switches to the tab by index (0 general, 1 browser, 2 login, 3 swf, 4 proxy),
        /// usually focuses the field, and returns false. Some empty numeric boxes are filled with a
        /// default instead of being rejected, and that change stays on the form even when a later
        /// check fails.
        /// </summary>
        private bool isFormValid()
        {
            if ( this.textBox102_SaveFolder.Text.Equals(String.Empty) )
            {
                MessageBox.Show("保存先フォルダを入力してください。");
                this.tabControl01_Settings.SelectTab(0);
                this.textBox102_SaveFolder.Focus();
                return false;
            }

            // The folder must already exist; no folder is created here.
            if ( Directory.Exists(this.textBox102_SaveFolder.Text) == false )
            {
                MessageBox.Show("保存先フォルダが存在しません。\nフォルダを作成してください。");
                this.tabControl01_Settings.SelectTab(0);
                this.textBox102_SaveFolder.Focus();
                return false;
            }

            // An empty box becomes "1" so that the pattern check below can pass it.
            if ( this.textBox103_MaxDownloadConnections.Text.Equals(String.Empty) )
            {
                textBox103_MaxDownloadConnections.Text = "1";
            }

            // The anchors let through only a single character 1, 2 or 3, so "0", "4" and "03" are
            // all rejected.
            if ( !Regex.IsMatch(this.textBox103_MaxDownloadConnections.Text, @"^[1-3]$") )
            {
                MessageBox.Show("最大ダウンロード数は1-3の範囲で入力してください。");
                this.tabControl01_Settings.SelectTab(0);
                this.textBox103_MaxDownloadConnections.Focus();
                return false;
            }

            // The empty case must be replaced first: the non-digit pattern finds nothing in an
            // empty string, and int.Parse in updateConfigValue would then throw on it.
            if ( this.textBox201_MaxTabTitleTextCount.Text.Equals(String.Empty) )
            {
                this.textBox201_MaxTabTitleTextCount.Text = "0";
            }

            // The check fails if any character is not a digit. For example, "12a" is rejected, and
            // "007" passes and is later stored as 7.
            if ( Regex.IsMatch(this.textBox201_MaxTabTitleTextCount.Text, @"[^0-9]") )
            {
                MessageBox.Show("タイトルの最大文字数は数値を入力してください。");
                this.tabControl01_Settings.SelectTab(1);
                this.textBox201_MaxTabTitleTextCount.Focus();
                return false;
            }

            if ( this.textBox203_HistoryExpireDate.Text.Equals(String.Empty) )
            {
                this.textBox203_HistoryExpireDate.Text = "0";
            }

            if ( Regex.IsMatch(this.textBox203_HistoryExpireDate.Text, @"[^0-9]") )
            {
                MessageBox.Show("履歴保存日数は数値を入力してください。");
                this.tabControl01_Settings.SelectTab(1);
                this.textBox203_HistoryExpireDate.Focus();
                return false;
            }

            // A program path is required only when the external browser is chosen; the path itself
            // is not checked on disk.
            if ( this.radioButton202_ExternalBrowser.Checked
                && this.textBox204_BrowserProgram.Text.Equals(String.Empty) )
            {
                MessageBox.Show("外部ブラウザが入力されていません。");
                this.tabControl01_Settings.SelectTab(1);
                this.textBox204_BrowserProgram.Focus();
                return false;
            }

            if ( this.checkBox301_IsAutoLoginEnabled.Checked
                && (this.textBox301_LoginMailAddress.Text.Equals(String.Empty)
                    || this.textBox302_LoginPassword.Text.Equals(String.Empty)) )
            {
                MessageBox.Show("自動ログインの情報が入力されていません。");
                this.tabControl01_Settings.SelectTab(2);
                // Focus goes to the first empty field: the mail address if it is empty, otherwise
                // the password.
                if ( this.textBox301_LoginMailAddress.Text.Equals(String.Empty) )
                {
                    this.textBox301_LoginMailAddress.Focus();
                }
                else
                {
                    this.textBox302_LoginPassword.Focus();
                }
                return false;
            }

            // No focus is set here, because the player path box is read-only and is filled only
            // through its browse button.
            if ( this.radioButton401_PlaySwfOnLocalPlayer.Checked
                && this.textBox401_SwfPlayerProgram.Text.Equals(String.Empty) )
            {
                MessageBox.Show("SWFプレイヤーが選択されていません。");
                this.tabControl01_Settings.SelectTab(3);
                return false;
            }

            // A port is required only for a specified proxy and must be all digits. It is stored
            // as text, so nothing beyond the digit check limits its value.
            if ( this.radioButton502_SpecifyProxy.Checked
                && (this.textBox501_ProxyAddress.Text.Equals(String.Empty)
                || this.textBox502_ProxyPort.Text.Equals(String.Empty)
                || Regex.IsMatch(this.textBox502_ProxyPort.Text, @"[^0-9]")) )
            {
                MessageBox.Show("プロクシの情報が正しく入力されていません。");
                this.tabControl01_Settings.SelectTab(4);
                // Focus goes to the address if it is empty; otherwise the fault lies in the port.
                if ( this.textBox501_ProxyAddress.Text.Equals(String.Empty) )
                {
                    this.textBox501_ProxyAddress.Focus();
                }
                else
                {
                    this.textBox502_ProxyPort.Focus();
                }
                return false;
            }

            if ( this.checkBox501_InvokeProxyAtStartUp.Checked
                && this.textBox504_LocalProxyProgram.Text.Equals(String.Empty) )
            {
                MessageBox.Show("プロクシプログラムが選択されていません。");
                this.tabControl01_Settings.SelectTab(4);
                return false;
            }

            // This default and the digit check below run even when the proxy is not started at
            // startup, because updateConfigValue parses this box in every case.
            if ( this.textBox505_LocalProxyProgramInvokeWaitSeconds.Text.Equals(String.Empty) )
            {
                this.textBox505_LocalProxyProgramInvokeWaitSeconds.Text = "0";
            }

            if ( Regex.IsMatch(this.textBox505_LocalProxyProgramInvokeWaitSeconds.Text, @"[^0-9]") )
            {
                MessageBox.Show("起動待ち時間は数字を入力してください。");
                this.tabControl01_Settings.SelectTab(4);
                return false;
            }

            return true;
        }



        /// <summary>
        /// The config changes only if every check passes. The update must come before
        /// serializeConfigValue so that the edited values are the ones saved. On a failed check the
        /// dialog stays open with the tab and field already chosen by isFormValid.
        /// </summary>
        private void button001_Ok_Click(object sender, EventArgs e)
        {
            if ( isFormValid() )
            {
                // update
                updateConfigValue();

                // とりあえずセーブ
                boonConfig_.serializeConfigValue();

                // The form then drops its reference and closes, so nothing here touches the config
                // again.
                boonConfig_ = null;

                this.Close();
                this.Dispose();
            }
        }

        /// <summary>
        /// updateConfigValue is not called, so the shared config keeps its earlier values and any
        /// edits in the controls are discarded.
        /// </summary>
        private void button002_Cancel_Click(object sender, EventArgs e)
        {
            boonConfig_ = null;

            this.Close();
            this.Dispose();
        }

        /// <summary>
        /// The form must be shown with a MainForm owner. A missing owner throws
        /// NullReferenceException, and another owner type throws InvalidCastException.
        /// </summary>
        private void button101_UseCurrentPageAsHome_Click(object sender, EventArgs e)
        {
            textBox101_HomeUrl.Text = ((MainForm)Owner).getCurrentURL();
        }

        /// <summary>
        /// The save folder box is read-only, so this dialog is the only way to change it. The
        /// dialog opens at the current folder, and cancelling leaves the box unchanged.
        /// </summary>
        private void button102_SelectSaveFolder_Click(object sender, EventArgs e)
        {
            FolderBrowserDialog folderDialog = new FolderBrowserDialog();

            folderDialog.SelectedPath = this.textBox102_SaveFolder.Text;
            folderDialog.Description = "保存先フォルダ選択";

            if ( folderDialog.ShowDialog() == DialogResult.OK)
            {
                textBox102_SaveFolder.Text = folderDialog.SelectedPath;
            }
            folderDialog.Dispose();
        }

        /// <summary>
        /// Cancelling leaves the box unchanged. This box is also editable by hand, unlike the swf
        /// player box.
        /// </summary>
        private void button201_SelectBrowserProgram_Click(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog = new OpenFileDialog();

            openFileDialog.Filter = "実行ファイル(*.exe)|*.exe|すべてのファイル(*.*)|*.*";
            openFileDialog.Title = "外部ブラウザを選択してください";

            if ( openFileDialog.ShowDialog() == DialogResult.OK )
            {
                textBox204_BrowserProgram.Text = openFileDialog.FileName;
            }
            openFileDialog.Dispose();
        }

        /// <summary>
        /// Sets the read-only player path that the swf check in isFormValid requires when the local
        /// player is chosen.
        /// </summary>
        private void button401_SelectSwfPlayer_Click(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog = new OpenFileDialog();

            openFileDialog.Filter = "実行ファイル(*.exe)|*.exe|すべてのファイル(*.*)|*.*";
            openFileDialog.Title = "SWFプレイヤーを選択してください";

            if ( openFileDialog.ShowDialog() == DialogResult.OK )
            {
                textBox401_SwfPlayerProgram.Text = openFileDialog.FileName;
            }
            openFileDialog.Dispose();
        }

        /// <summary>
        /// Sets the proxy program path that isFormValid requires when starting the proxy at startup
        /// is checked.
        /// </summary>
        private void button501_SelectProxyProgram_Click(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog = new OpenFileDialog();

            openFileDialog.Filter = "実行ファイル(*.exe)|*.exe|すべてのファイル(*.*)|*.*";
            openFileDialog.Title = "プロキシプログラムを選択してください";

            if (openFileDialog.ShowDialog() == DialogResult.OK)
            {
                textBox504_LocalProxyProgram.Text = openFileDialog.FileName;
            }
            openFileDialog.Dispose();
        }
    }
}
