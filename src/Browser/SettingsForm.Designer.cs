namespace Browser
{
    partial class SettingsForm
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            if ( disposing && (components != null) )
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.tabControl01_Settings = new System.Windows.Forms.TabControl();
            this.tabPage100_General = new System.Windows.Forms.TabPage();
            this.label105 = new System.Windows.Forms.Label();
            this.textBox103_MaxDownloadConnections = new System.Windows.Forms.TextBox();
            this.label104 = new System.Windows.Forms.Label();
            this.label103 = new System.Windows.Forms.Label();
            this.button102_SelectSaveFolder = new System.Windows.Forms.Button();
            this.button101_UseCurrentPageAsHome = new System.Windows.Forms.Button();
            this.textBox102_SaveFolder = new System.Windows.Forms.TextBox();
            this.textBox101_HomeUrl = new System.Windows.Forms.TextBox();
            this.label102 = new System.Windows.Forms.Label();
            this.comboBox101_StartUpStatus = new System.Windows.Forms.ComboBox();
            this.label101 = new System.Windows.Forms.Label();
            this.tabPage200_Browser = new System.Windows.Forms.TabPage();
            this.groupBox202 = new System.Windows.Forms.GroupBox();
            this.button201_SelectBrowserProgram = new System.Windows.Forms.Button();
            this.textBox204_BrowserProgram = new System.Windows.Forms.TextBox();
            this.radioButton202_ExternalBrowser = new System.Windows.Forms.RadioButton();
            this.radioButton201_DefaultBrowser = new System.Windows.Forms.RadioButton();
            this.groupBox201 = new System.Windows.Forms.GroupBox();
            this.checkBox201_IsTitleStringDeleted = new System.Windows.Forms.CheckBox();
            this.textBox202_DeleteTitleString = new System.Windows.Forms.TextBox();
            this.textBox203_HistoryExpireDate = new System.Windows.Forms.TextBox();
            this.textBox201_MaxTabTitleTextCount = new System.Windows.Forms.TextBox();
            this.comboBox201 = new System.Windows.Forms.ComboBox();
            this.label203 = new System.Windows.Forms.Label();
            this.label204 = new System.Windows.Forms.Label();
            this.label202 = new System.Windows.Forms.Label();
            this.label201 = new System.Windows.Forms.Label();
            this.tabPage300_Login = new System.Windows.Forms.TabPage();
            this.checkBox301_IsAutoLoginEnabled = new System.Windows.Forms.CheckBox();
            this.groupBox301 = new System.Windows.Forms.GroupBox();
            this.textBox302_LoginPassword = new System.Windows.Forms.TextBox();
            this.textBox301_LoginMailAddress = new System.Windows.Forms.TextBox();
            this.label1302 = new System.Windows.Forms.Label();
            this.label301 = new System.Windows.Forms.Label();
            this.tabPage400_SwfPlay = new System.Windows.Forms.TabPage();
            this.groupBox401 = new System.Windows.Forms.GroupBox();
            this.button401_SelectSwfPlayer = new System.Windows.Forms.Button();
            this.textBox401_SwfPlayerProgram = new System.Windows.Forms.TextBox();
            this.radioButton402_PlaySwfOnBrowser = new System.Windows.Forms.RadioButton();
            this.radioButton401_PlaySwfOnLocalPlayer = new System.Windows.Forms.RadioButton();
            this.label401 = new System.Windows.Forms.Label();
            this.tabPage500_Proxy = new System.Windows.Forms.TabPage();
            this.groupBox502 = new System.Windows.Forms.GroupBox();
            this.button501_SelectProxyProgram = new System.Windows.Forms.Button();
            this.textBox505_LocalProxyProgramInvokeWaitSeconds = new System.Windows.Forms.TextBox();
            this.textBox504_LocalProxyProgram = new System.Windows.Forms.TextBox();
            this.checkBox501_InvokeProxyAtStartUp = new System.Windows.Forms.CheckBox();
            this.label505 = new System.Windows.Forms.Label();
            this.groupBox501 = new System.Windows.Forms.GroupBox();
            this.textBox503_ProxyException = new System.Windows.Forms.TextBox();
            this.textBox502_ProxyPort = new System.Windows.Forms.TextBox();
            this.textBox501_ProxyAddress = new System.Windows.Forms.TextBox();
            this.label503 = new System.Windows.Forms.Label();
            this.label504 = new System.Windows.Forms.Label();
            this.label502 = new System.Windows.Forms.Label();
            this.label501 = new System.Windows.Forms.Label();
            this.radioButton502_SpecifyProxy = new System.Windows.Forms.RadioButton();
            this.radioButton501_DefalutProxy = new System.Windows.Forms.RadioButton();
            this.tabPage600_Others = new System.Windows.Forms.TabPage();
            this.label601 = new System.Windows.Forms.Label();
            this.checkBox605_IsMouseWheelEffectedUnderCursor = new System.Windows.Forms.CheckBox();
            this.checkBox604_HideErrorWhileDownloading = new System.Windows.Forms.CheckBox();
            this.checkBox603_IsAllColumnSelectedInDownloadList = new System.Windows.Forms.CheckBox();
            this.checkBox602_IsAllSaveTreeExpandAtStartUp = new System.Windows.Forms.CheckBox();
            this.checkBox601_IsKeyAddedToFilename = new System.Windows.Forms.CheckBox();
            this.button001_Ok = new System.Windows.Forms.Button();
            this.button002_Cancel = new System.Windows.Forms.Button();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.tabControl01_Settings.SuspendLayout();
            this.tabPage100_General.SuspendLayout();
            this.tabPage200_Browser.SuspendLayout();
            this.groupBox202.SuspendLayout();
            this.groupBox201.SuspendLayout();
            this.tabPage300_Login.SuspendLayout();
            this.groupBox301.SuspendLayout();
            this.tabPage400_SwfPlay.SuspendLayout();
            this.groupBox401.SuspendLayout();
            this.tabPage500_Proxy.SuspendLayout();
            this.groupBox502.SuspendLayout();
            this.groupBox501.SuspendLayout();
            this.tabPage600_Others.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabControl01_Settings
            // 
            this.tabControl01_Settings.Controls.Add(this.tabPage100_General);
            this.tabControl01_Settings.Controls.Add(this.tabPage200_Browser);
            this.tabControl01_Settings.Controls.Add(this.tabPage300_Login);
            this.tabControl01_Settings.Controls.Add(this.tabPage400_SwfPlay);
            this.tabControl01_Settings.Controls.Add(this.tabPage500_Proxy);
            this.tabControl01_Settings.Controls.Add(this.tabPage600_Others);
            this.tabControl01_Settings.Location = new System.Drawing.Point(12, 12);
            this.tabControl01_Settings.Name = "tabControl01_Settings";
            this.tabControl01_Settings.SelectedIndex = 0;
            this.tabControl01_Settings.Size = new System.Drawing.Size(380, 267);
            this.tabControl01_Settings.TabIndex = 0;
            // 
            // tabPage100_General
            // 
            this.tabPage100_General.Controls.Add(this.label105);
            this.tabPage100_General.Controls.Add(this.textBox103_MaxDownloadConnections);
            this.tabPage100_General.Controls.Add(this.label104);
            this.tabPage100_General.Controls.Add(this.label103);
            this.tabPage100_General.Controls.Add(this.button102_SelectSaveFolder);
            this.tabPage100_General.Controls.Add(this.button101_UseCurrentPageAsHome);
            this.tabPage100_General.Controls.Add(this.textBox102_SaveFolder);
            this.tabPage100_General.Controls.Add(this.textBox101_HomeUrl);
            this.tabPage100_General.Controls.Add(this.label102);
            this.tabPage100_General.Controls.Add(this.comboBox101_StartUpStatus);
            this.tabPage100_General.Controls.Add(this.label101);
            this.tabPage100_General.Location = new System.Drawing.Point(4, 21);
            this.tabPage100_General.Name = "tabPage100_General";
            this.tabPage100_General.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage100_General.Size = new System.Drawing.Size(372, 242);
            this.tabPage100_General.TabIndex = 1;
            this.tabPage100_General.Text = "全般";
            this.tabPage100_General.UseVisualStyleBackColor = true;
            // 
            // label105
            // 
            this.label105.AutoSize = true;
            this.label105.Location = new System.Drawing.Point(43, 198);
            this.label105.Name = "label105";
            this.label105.Size = new System.Drawing.Size(162, 12);
            this.label105.TabIndex = 8;
            this.label105.Text = "※次回ダウンロード開始から有効";
            // 
            // textBox103_MaxDownloadConnections
            // 
            this.textBox103_MaxDownloadConnections.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.textBox103_MaxDownloadConnections.Location = new System.Drawing.Point(278, 178);
            this.textBox103_MaxDownloadConnections.Name = "textBox103_MaxDownloadConnections";
            this.textBox103_MaxDownloadConnections.Size = new System.Drawing.Size(54, 19);
            this.textBox103_MaxDownloadConnections.TabIndex = 7;
            // 
            // label104
            // 
            this.label104.AutoSize = true;
            this.label104.Location = new System.Drawing.Point(15, 181);
            this.label104.Name = "label104";
            this.label104.Size = new System.Drawing.Size(166, 12);
            this.label104.TabIndex = 6;
            this.label104.Text = "同時ダウンロードの最大数（1～3）";
            // 
            // label103
            // 
            this.label103.AutoSize = true;
            this.label103.Location = new System.Drawing.Point(15, 123);
            this.label103.Name = "label103";
            this.label103.Size = new System.Drawing.Size(86, 12);
            this.label103.TabIndex = 5;
            this.label103.Text = "保存先のフォルダ";
            // 
            // button102_SelectSaveFolder
            // 
            this.button102_SelectSaveFolder.Location = new System.Drawing.Point(233, 118);
            this.button102_SelectSaveFolder.Name = "button102_SelectSaveFolder";
            this.button102_SelectSaveFolder.Size = new System.Drawing.Size(99, 23);
            this.button102_SelectSaveFolder.TabIndex = 4;
            this.button102_SelectSaveFolder.Text = "フォルダ選択";
            this.button102_SelectSaveFolder.UseVisualStyleBackColor = true;
            this.button102_SelectSaveFolder.Click += new System.EventHandler(this.button102_SelectSaveFolder_Click);
            // 
            // button101_UseCurrentPageAsHome
            // 
            this.button101_UseCurrentPageAsHome.Location = new System.Drawing.Point(199, 58);
            this.button101_UseCurrentPageAsHome.Name = "button101_UseCurrentPageAsHome";
            this.button101_UseCurrentPageAsHome.Size = new System.Drawing.Size(133, 23);
            this.button101_UseCurrentPageAsHome.TabIndex = 4;
            this.button101_UseCurrentPageAsHome.Text = "現在のページを使用";
            this.button101_UseCurrentPageAsHome.UseVisualStyleBackColor = true;
            this.button101_UseCurrentPageAsHome.Click += new System.EventHandler(this.button101_UseCurrentPageAsHome_Click);
            // 
            // textBox102_SaveFolder
            // 
            this.textBox102_SaveFolder.Location = new System.Drawing.Point(45, 145);
            this.textBox102_SaveFolder.MaxLength = 1024;
            this.textBox102_SaveFolder.Name = "textBox102_SaveFolder";
            this.textBox102_SaveFolder.ReadOnly = true;
            this.textBox102_SaveFolder.Size = new System.Drawing.Size(287, 19);
            this.textBox102_SaveFolder.TabIndex = 3;
            // 
            // textBox101_HomeUrl
            // 
            this.textBox101_HomeUrl.Location = new System.Drawing.Point(45, 84);
            this.textBox101_HomeUrl.MaxLength = 4096;
            this.textBox101_HomeUrl.Name = "textBox101_HomeUrl";
            this.textBox101_HomeUrl.Size = new System.Drawing.Size(287, 19);
            this.textBox101_HomeUrl.TabIndex = 3;
            // 
            // label102
            // 
            this.label102.AutoSize = true;
            this.label102.Location = new System.Drawing.Point(15, 63);
            this.label102.Name = "label102";
            this.label102.Size = new System.Drawing.Size(65, 12);
            this.label102.TabIndex = 2;
            this.label102.Text = "ホームページ";
            // 
            // comboBox101_StartUpStatus
            // 
            this.comboBox101_StartUpStatus.FormattingEnabled = true;
            this.comboBox101_StartUpStatus.Items.AddRange(new object[] {
            "前回終了時のタブを開く",
            "ホームページを開く",
            "ロックしたタブを開く"});
            this.comboBox101_StartUpStatus.Location = new System.Drawing.Point(131, 25);
            this.comboBox101_StartUpStatus.Name = "comboBox101_StartUpStatus";
            this.comboBox101_StartUpStatus.Size = new System.Drawing.Size(201, 20);
            this.comboBox101_StartUpStatus.TabIndex = 1;
            // 
            // label101
            // 
            this.label101.AutoSize = true;
            this.label101.Location = new System.Drawing.Point(15, 25);
            this.label101.Name = "label101";
            this.label101.Size = new System.Drawing.Size(75, 12);
            this.label101.TabIndex = 0;
            this.label101.Text = "起動時の動作";
            // 
            // tabPage200_Browser
            // 
            this.tabPage200_Browser.Controls.Add(this.groupBox202);
            this.tabPage200_Browser.Controls.Add(this.groupBox201);
            this.tabPage200_Browser.Location = new System.Drawing.Point(4, 21);
            this.tabPage200_Browser.Name = "tabPage200_Browser";
            this.tabPage200_Browser.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage200_Browser.Size = new System.Drawing.Size(372, 242);
            this.tabPage200_Browser.TabIndex = 0;
            this.tabPage200_Browser.Text = "ブラウザ";
            this.tabPage200_Browser.UseVisualStyleBackColor = true;
            // 
            // groupBox202
            // 
            this.groupBox202.Controls.Add(this.button201_SelectBrowserProgram);
            this.groupBox202.Controls.Add(this.textBox204_BrowserProgram);
            this.groupBox202.Controls.Add(this.radioButton202_ExternalBrowser);
            this.groupBox202.Controls.Add(this.radioButton201_DefaultBrowser);
            this.groupBox202.Location = new System.Drawing.Point(16, 143);
            this.groupBox202.Name = "groupBox202";
            this.groupBox202.Size = new System.Drawing.Size(336, 88);
            this.groupBox202.TabIndex = 0;
            this.groupBox202.TabStop = false;
            this.groupBox202.Text = "\"ブラウザで元動画を開く\"で使用するブラウザ";
            // 
            // button201_SelectBrowserProgram
            // 
            this.button201_SelectBrowserProgram.Location = new System.Drawing.Point(267, 36);
            this.button201_SelectBrowserProgram.Name = "button201_SelectBrowserProgram";
            this.button201_SelectBrowserProgram.Size = new System.Drawing.Size(53, 23);
            this.button201_SelectBrowserProgram.TabIndex = 1;
            this.button201_SelectBrowserProgram.Text = "参照";
            this.button201_SelectBrowserProgram.UseVisualStyleBackColor = true;
            this.button201_SelectBrowserProgram.Click += new System.EventHandler(this.button201_SelectBrowserProgram_Click);
            // 
            // textBox204_BrowserProgram
            // 
            this.textBox204_BrowserProgram.Location = new System.Drawing.Point(37, 61);
            this.textBox204_BrowserProgram.Name = "textBox204_BrowserProgram";
            this.textBox204_BrowserProgram.Size = new System.Drawing.Size(283, 19);
            this.textBox204_BrowserProgram.TabIndex = 2;
            // 
            // radioButton202_ExternalBrowser
            // 
            this.radioButton202_ExternalBrowser.AutoSize = true;
            this.radioButton202_ExternalBrowser.Location = new System.Drawing.Point(20, 42);
            this.radioButton202_ExternalBrowser.Name = "radioButton202_ExternalBrowser";
            this.radioButton202_ExternalBrowser.Size = new System.Drawing.Size(101, 16);
            this.radioButton202_ExternalBrowser.TabIndex = 0;
            this.radioButton202_ExternalBrowser.Text = "プログラムを指定";
            this.radioButton202_ExternalBrowser.UseVisualStyleBackColor = true;
            // 
            // radioButton201_DefaultBrowser
            // 
            this.radioButton201_DefaultBrowser.AutoSize = true;
            this.radioButton201_DefaultBrowser.Checked = true;
            this.radioButton201_DefaultBrowser.Location = new System.Drawing.Point(20, 18);
            this.radioButton201_DefaultBrowser.Name = "radioButton201_DefaultBrowser";
            this.radioButton201_DefaultBrowser.Size = new System.Drawing.Size(93, 16);
            this.radioButton201_DefaultBrowser.TabIndex = 0;
            this.radioButton201_DefaultBrowser.TabStop = true;
            this.radioButton201_DefaultBrowser.Text = "既定のブラウザ";
            this.radioButton201_DefaultBrowser.UseVisualStyleBackColor = true;
            // 
            // groupBox201
            // 
            this.groupBox201.Controls.Add(this.checkBox201_IsTitleStringDeleted);
            this.groupBox201.Controls.Add(this.textBox202_DeleteTitleString);
            this.groupBox201.Controls.Add(this.textBox203_HistoryExpireDate);
            this.groupBox201.Controls.Add(this.textBox201_MaxTabTitleTextCount);
            this.groupBox201.Controls.Add(this.comboBox201);
            this.groupBox201.Controls.Add(this.label203);
            this.groupBox201.Controls.Add(this.label204);
            this.groupBox201.Controls.Add(this.label202);
            this.groupBox201.Controls.Add(this.label201);
            this.groupBox201.Location = new System.Drawing.Point(16, 15);
            this.groupBox201.Name = "groupBox201";
            this.groupBox201.Size = new System.Drawing.Size(336, 122);
            this.groupBox201.TabIndex = 0;
            this.groupBox201.TabStop = false;
            this.groupBox201.Text = "タブブラウザ";
            // 
            // checkBox201_IsTitleStringDeleted
            // 
            this.checkBox201_IsTitleStringDeleted.AutoSize = true;
            this.checkBox201_IsTitleStringDeleted.Location = new System.Drawing.Point(4, 75);
            this.checkBox201_IsTitleStringDeleted.Name = "checkBox201_IsTitleStringDeleted";
            this.checkBox201_IsTitleStringDeleted.Size = new System.Drawing.Size(192, 16);
            this.checkBox201_IsTitleStringDeleted.TabIndex = 3;
            this.checkBox201_IsTitleStringDeleted.Text = "タブのタイトルから次の文字列を削る";
            this.checkBox201_IsTitleStringDeleted.UseVisualStyleBackColor = true;
            // 
            // textBox202_DeleteTitleString
            // 
            this.textBox202_DeleteTitleString.Location = new System.Drawing.Point(199, 73);
            this.textBox202_DeleteTitleString.Name = "textBox202_DeleteTitleString";
            this.textBox202_DeleteTitleString.Size = new System.Drawing.Size(121, 19);
            this.textBox202_DeleteTitleString.TabIndex = 2;
            // 
            // textBox203_HistoryExpireDate
            // 
            this.textBox203_HistoryExpireDate.Location = new System.Drawing.Point(199, 97);
            this.textBox203_HistoryExpireDate.MaxLength = 5;
            this.textBox203_HistoryExpireDate.Name = "textBox203_HistoryExpireDate";
            this.textBox203_HistoryExpireDate.Size = new System.Drawing.Size(71, 19);
            this.textBox203_HistoryExpireDate.TabIndex = 2;
            // 
            // textBox201_MaxTabTitleTextCount
            // 
            this.textBox201_MaxTabTitleTextCount.Location = new System.Drawing.Point(199, 45);
            this.textBox201_MaxTabTitleTextCount.MaxLength = 3;
            this.textBox201_MaxTabTitleTextCount.Name = "textBox201_MaxTabTitleTextCount";
            this.textBox201_MaxTabTitleTextCount.Size = new System.Drawing.Size(71, 19);
            this.textBox201_MaxTabTitleTextCount.TabIndex = 2;
            // 
            // comboBox201
            // 
            this.comboBox201.FormattingEnabled = true;
            this.comboBox201.Items.AddRange(new object[] {
            "タブのロック",
            "タブの削除",
            "更新"});
            this.comboBox201.Location = new System.Drawing.Point(199, 16);
            this.comboBox201.Name = "comboBox201";
            this.comboBox201.Size = new System.Drawing.Size(121, 20);
            this.comboBox201.TabIndex = 1;
            // 
            // label203
            // 
            this.label203.AutoSize = true;
            this.label203.Location = new System.Drawing.Point(45, 56);
            this.label203.Name = "label203";
            this.label203.Size = new System.Drawing.Size(110, 12);
            this.label203.TabIndex = 0;
            this.label203.Text = "※制限しない場合は0";
            // 
            // label204
            // 
            this.label204.AutoSize = true;
            this.label204.Location = new System.Drawing.Point(18, 100);
            this.label204.Name = "label204";
            this.label204.Size = new System.Drawing.Size(105, 12);
            this.label204.TabIndex = 0;
            this.label204.Text = "履歴を保存する日数";
            // 
            // label202
            // 
            this.label202.AutoSize = true;
            this.label202.Location = new System.Drawing.Point(18, 41);
            this.label202.Name = "label202";
            this.label202.Size = new System.Drawing.Size(137, 12);
            this.label202.TabIndex = 0;
            this.label202.Text = "タブのタイトルの最大文字数";
            // 
            // label201
            // 
            this.label201.AutoSize = true;
            this.label201.Location = new System.Drawing.Point(18, 19);
            this.label201.Name = "label201";
            this.label201.Size = new System.Drawing.Size(158, 12);
            this.label201.TabIndex = 0;
            this.label201.Text = "タブをダブルクリックしたときの動作";
            // 
            // tabPage300_Login
            // 
            this.tabPage300_Login.Controls.Add(this.checkBox301_IsAutoLoginEnabled);
            this.tabPage300_Login.Controls.Add(this.groupBox301);
            this.tabPage300_Login.Location = new System.Drawing.Point(4, 21);
            this.tabPage300_Login.Name = "tabPage300_Login";
            this.tabPage300_Login.Size = new System.Drawing.Size(372, 242);
            this.tabPage300_Login.TabIndex = 2;
            this.tabPage300_Login.Text = "ログイン";
            this.tabPage300_Login.UseVisualStyleBackColor = true;
            // 
            // checkBox301_IsAutoLoginEnabled
            // 
            this.checkBox301_IsAutoLoginEnabled.AutoSize = true;
            this.checkBox301_IsAutoLoginEnabled.Location = new System.Drawing.Point(23, 26);
            this.checkBox301_IsAutoLoginEnabled.Name = "checkBox301_IsAutoLoginEnabled";
            this.checkBox301_IsAutoLoginEnabled.Size = new System.Drawing.Size(244, 16);
            this.checkBox301_IsAutoLoginEnabled.TabIndex = 1;
            this.checkBox301_IsAutoLoginEnabled.Text = "BOON SUTAZIOの起動時に自動的にログイン";
            this.checkBox301_IsAutoLoginEnabled.UseVisualStyleBackColor = true;
            // 
            // groupBox301
            // 
            this.groupBox301.Controls.Add(this.textBox302_LoginPassword);
            this.groupBox301.Controls.Add(this.textBox301_LoginMailAddress);
            this.groupBox301.Controls.Add(this.label1302);
            this.groupBox301.Controls.Add(this.label301);
            this.groupBox301.Location = new System.Drawing.Point(17, 26);
            this.groupBox301.Name = "groupBox301";
            this.groupBox301.Size = new System.Drawing.Size(334, 114);
            this.groupBox301.TabIndex = 0;
            this.groupBox301.TabStop = false;
            // 
            // textBox302_LoginPassword
            // 
            this.textBox302_LoginPassword.Location = new System.Drawing.Point(26, 80);
            this.textBox302_LoginPassword.MaxLength = 256;
            this.textBox302_LoginPassword.Name = "textBox302_LoginPassword";
            this.textBox302_LoginPassword.PasswordChar = '*';
            this.textBox302_LoginPassword.Size = new System.Drawing.Size(280, 19);
            this.textBox302_LoginPassword.TabIndex = 2;
            this.textBox302_LoginPassword.WordWrap = false;
            // 
            // textBox301_LoginMailAddress
            // 
            this.textBox301_LoginMailAddress.Location = new System.Drawing.Point(26, 42);
            this.textBox301_LoginMailAddress.MaxLength = 256;
            this.textBox301_LoginMailAddress.Name = "textBox301_LoginMailAddress";
            this.textBox301_LoginMailAddress.Size = new System.Drawing.Size(280, 19);
            this.textBox301_LoginMailAddress.TabIndex = 2;
            this.textBox301_LoginMailAddress.WordWrap = false;
            // 
            // label1302
            // 
            this.label1302.AutoSize = true;
            this.label1302.Location = new System.Drawing.Point(24, 66);
            this.label1302.Name = "label1302";
            this.label1302.Size = new System.Drawing.Size(52, 12);
            this.label1302.TabIndex = 0;
            this.label1302.Text = "パスワード";
            // 
            // label301
            // 
            this.label301.AutoSize = true;
            this.label301.Location = new System.Drawing.Point(24, 27);
            this.label301.Name = "label301";
            this.label301.Size = new System.Drawing.Size(69, 12);
            this.label301.TabIndex = 0;
            this.label301.Text = "メールアドレス";
            // 
            // tabPage400_SwfPlay
            // 
            this.tabPage400_SwfPlay.Controls.Add(this.groupBox401);
            this.tabPage400_SwfPlay.Controls.Add(this.label401);
            this.tabPage400_SwfPlay.Location = new System.Drawing.Point(4, 21);
            this.tabPage400_SwfPlay.Name = "tabPage400_SwfPlay";
            this.tabPage400_SwfPlay.Size = new System.Drawing.Size(372, 242);
            this.tabPage400_SwfPlay.TabIndex = 3;
            this.tabPage400_SwfPlay.Text = "swf再生";
            this.tabPage400_SwfPlay.UseVisualStyleBackColor = true;
            // 
            // groupBox401
            // 
            this.groupBox401.Controls.Add(this.button401_SelectSwfPlayer);
            this.groupBox401.Controls.Add(this.textBox401_SwfPlayerProgram);
            this.groupBox401.Controls.Add(this.radioButton402_PlaySwfOnBrowser);
            this.groupBox401.Controls.Add(this.radioButton401_PlaySwfOnLocalPlayer);
            this.groupBox401.Location = new System.Drawing.Point(17, 57);
            this.groupBox401.Name = "groupBox401";
            this.groupBox401.Size = new System.Drawing.Size(338, 104);
            this.groupBox401.TabIndex = 1;
            this.groupBox401.TabStop = false;
            this.groupBox401.Text = "ダウンロードリストからswfのファイル再生";
            // 
            // button401_SelectSwfPlayer
            // 
            this.button401_SelectSwfPlayer.Location = new System.Drawing.Point(279, 27);
            this.button401_SelectSwfPlayer.Name = "button401_SelectSwfPlayer";
            this.button401_SelectSwfPlayer.Size = new System.Drawing.Size(53, 23);
            this.button401_SelectSwfPlayer.TabIndex = 3;
            this.button401_SelectSwfPlayer.Text = "参照";
            this.button401_SelectSwfPlayer.UseVisualStyleBackColor = true;
            this.button401_SelectSwfPlayer.Click += new System.EventHandler(this.button401_SelectSwfPlayer_Click);
            // 
            // textBox401_SwfPlayerProgram
            // 
            this.textBox401_SwfPlayerProgram.Location = new System.Drawing.Point(49, 52);
            this.textBox401_SwfPlayerProgram.MaxLength = 1024;
            this.textBox401_SwfPlayerProgram.Name = "textBox401_SwfPlayerProgram";
            this.textBox401_SwfPlayerProgram.ReadOnly = true;
            this.textBox401_SwfPlayerProgram.Size = new System.Drawing.Size(283, 19);
            this.textBox401_SwfPlayerProgram.TabIndex = 4;
            // 
            // radioButton402_PlaySwfOnBrowser
            // 
            this.radioButton402_PlaySwfOnBrowser.AutoSize = true;
            this.radioButton402_PlaySwfOnBrowser.Location = new System.Drawing.Point(6, 79);
            this.radioButton402_PlaySwfOnBrowser.Name = "radioButton402_PlaySwfOnBrowser";
            this.radioButton402_PlaySwfOnBrowser.Size = new System.Drawing.Size(198, 16);
            this.radioButton402_PlaySwfOnBrowser.TabIndex = 0;
            this.radioButton402_PlaySwfOnBrowser.TabStop = true;
            this.radioButton402_PlaySwfOnBrowser.Text = "BOON SUTAZIOで動画ページを開く";
            this.radioButton402_PlaySwfOnBrowser.UseVisualStyleBackColor = true;
            // 
            // radioButton401_PlaySwfOnLocalPlayer
            // 
            this.radioButton401_PlaySwfOnLocalPlayer.AutoSize = true;
            this.radioButton401_PlaySwfOnLocalPlayer.Location = new System.Drawing.Point(6, 30);
            this.radioButton401_PlaySwfOnLocalPlayer.Name = "radioButton401_PlaySwfOnLocalPlayer";
            this.radioButton401_PlaySwfOnLocalPlayer.Size = new System.Drawing.Size(101, 16);
            this.radioButton401_PlaySwfOnLocalPlayer.TabIndex = 0;
            this.radioButton401_PlaySwfOnLocalPlayer.TabStop = true;
            this.radioButton401_PlaySwfOnLocalPlayer.Text = "プログラムを指定";
            this.radioButton401_PlaySwfOnLocalPlayer.UseVisualStyleBackColor = true;
            // 
            // label401
            // 
            this.label401.AutoSize = true;
            this.label401.Location = new System.Drawing.Point(15, 15);
            this.label401.Name = "label401";
            this.label401.Size = new System.Drawing.Size(304, 24);
            this.label401.TabIndex = 0;
            this.label401.Text = "BOON Playerはswfファイルが再生できません\r\nダウンロードしたswfファイルの再生には別のプログラムが必要です";
            // 
            // tabPage500_Proxy
            // 
            this.tabPage500_Proxy.Controls.Add(this.groupBox502);
            this.tabPage500_Proxy.Controls.Add(this.groupBox501);
            this.tabPage500_Proxy.Location = new System.Drawing.Point(4, 21);
            this.tabPage500_Proxy.Name = "tabPage500_Proxy";
            this.tabPage500_Proxy.Size = new System.Drawing.Size(372, 242);
            this.tabPage500_Proxy.TabIndex = 4;
            this.tabPage500_Proxy.Text = "プロキシ";
            this.tabPage500_Proxy.UseVisualStyleBackColor = true;
            // 
            // groupBox502
            // 
            this.groupBox502.Controls.Add(this.button501_SelectProxyProgram);
            this.groupBox502.Controls.Add(this.textBox505_LocalProxyProgramInvokeWaitSeconds);
            this.groupBox502.Controls.Add(this.textBox504_LocalProxyProgram);
            this.groupBox502.Controls.Add(this.checkBox501_InvokeProxyAtStartUp);
            this.groupBox502.Controls.Add(this.label505);
            this.groupBox502.Location = new System.Drawing.Point(13, 143);
            this.groupBox502.Name = "groupBox502";
            this.groupBox502.Size = new System.Drawing.Size(342, 88);
            this.groupBox502.TabIndex = 0;
            this.groupBox502.TabStop = false;
            this.groupBox502.Text = "プロキシの起動";
            // 
            // button501_SelectProxyProgram
            // 
            this.button501_SelectProxyProgram.Location = new System.Drawing.Point(273, 14);
            this.button501_SelectProxyProgram.Name = "button501_SelectProxyProgram";
            this.button501_SelectProxyProgram.Size = new System.Drawing.Size(53, 23);
            this.button501_SelectProxyProgram.TabIndex = 5;
            this.button501_SelectProxyProgram.Text = "参照";
            this.button501_SelectProxyProgram.UseVisualStyleBackColor = true;
            this.button501_SelectProxyProgram.Click += new System.EventHandler(this.button501_SelectProxyProgram_Click);
            // 
            // textBox505_LocalProxyProgramInvokeWaitSeconds
            // 
            this.textBox505_LocalProxyProgramInvokeWaitSeconds.Location = new System.Drawing.Point(155, 65);
            this.textBox505_LocalProxyProgramInvokeWaitSeconds.MaxLength = 5;
            this.textBox505_LocalProxyProgramInvokeWaitSeconds.Name = "textBox505_LocalProxyProgramInvokeWaitSeconds";
            this.textBox505_LocalProxyProgramInvokeWaitSeconds.Size = new System.Drawing.Size(53, 19);
            this.textBox505_LocalProxyProgramInvokeWaitSeconds.TabIndex = 3;
            // 
            // textBox504_LocalProxyProgram
            // 
            this.textBox504_LocalProxyProgram.Location = new System.Drawing.Point(43, 39);
            this.textBox504_LocalProxyProgram.Name = "textBox504_LocalProxyProgram";
            this.textBox504_LocalProxyProgram.Size = new System.Drawing.Size(283, 19);
            this.textBox504_LocalProxyProgram.TabIndex = 6;
            // 
            // checkBox501_InvokeProxyAtStartUp
            // 
            this.checkBox501_InvokeProxyAtStartUp.AutoSize = true;
            this.checkBox501_InvokeProxyAtStartUp.Location = new System.Drawing.Point(16, 18);
            this.checkBox501_InvokeProxyAtStartUp.Name = "checkBox501_InvokeProxyAtStartUp";
            this.checkBox501_InvokeProxyAtStartUp.Size = new System.Drawing.Size(214, 16);
            this.checkBox501_InvokeProxyAtStartUp.TabIndex = 0;
            this.checkBox501_InvokeProxyAtStartUp.Text = "起動時にプロキシのプログラムを起動する";
            this.checkBox501_InvokeProxyAtStartUp.UseVisualStyleBackColor = true;
            // 
            // label505
            // 
            this.label505.AutoSize = true;
            this.label505.Location = new System.Drawing.Point(41, 68);
            this.label505.Name = "label505";
            this.label505.Size = new System.Drawing.Size(94, 12);
            this.label505.TabIndex = 2;
            this.label505.Text = "起動待ち時間(秒)";
            // 
            // groupBox501
            // 
            this.groupBox501.Controls.Add(this.textBox503_ProxyException);
            this.groupBox501.Controls.Add(this.textBox502_ProxyPort);
            this.groupBox501.Controls.Add(this.textBox501_ProxyAddress);
            this.groupBox501.Controls.Add(this.label503);
            this.groupBox501.Controls.Add(this.label504);
            this.groupBox501.Controls.Add(this.label502);
            this.groupBox501.Controls.Add(this.label501);
            this.groupBox501.Controls.Add(this.radioButton502_SpecifyProxy);
            this.groupBox501.Controls.Add(this.radioButton501_DefalutProxy);
            this.groupBox501.Location = new System.Drawing.Point(13, 15);
            this.groupBox501.Name = "groupBox501";
            this.groupBox501.Size = new System.Drawing.Size(342, 122);
            this.groupBox501.TabIndex = 0;
            this.groupBox501.TabStop = false;
            this.groupBox501.Text = "プロキシ";
            // 
            // textBox503_ProxyException
            // 
            this.textBox503_ProxyException.Location = new System.Drawing.Point(65, 91);
            this.textBox503_ProxyException.Name = "textBox503_ProxyException";
            this.textBox503_ProxyException.Size = new System.Drawing.Size(153, 19);
            this.textBox503_ProxyException.TabIndex = 3;
            // 
            // textBox502_ProxyPort
            // 
            this.textBox502_ProxyPort.Location = new System.Drawing.Point(273, 67);
            this.textBox502_ProxyPort.MaxLength = 5;
            this.textBox502_ProxyPort.Name = "textBox502_ProxyPort";
            this.textBox502_ProxyPort.Size = new System.Drawing.Size(53, 19);
            this.textBox502_ProxyPort.TabIndex = 3;
            // 
            // textBox501_ProxyAddress
            // 
            this.textBox501_ProxyAddress.Location = new System.Drawing.Point(65, 67);
            this.textBox501_ProxyAddress.MaxLength = 1024;
            this.textBox501_ProxyAddress.Name = "textBox501_ProxyAddress";
            this.textBox501_ProxyAddress.Size = new System.Drawing.Size(153, 19);
            this.textBox501_ProxyAddress.TabIndex = 3;
            // 
            // label503
            // 
            this.label503.AutoSize = true;
            this.label503.Location = new System.Drawing.Point(30, 94);
            this.label503.Name = "label503";
            this.label503.Size = new System.Drawing.Size(29, 12);
            this.label503.TabIndex = 2;
            this.label503.Text = "例外";
            // 
            // label504
            // 
            this.label504.AutoSize = true;
            this.label504.Location = new System.Drawing.Point(234, 70);
            this.label504.Name = "label504";
            this.label504.Size = new System.Drawing.Size(33, 12);
            this.label504.TabIndex = 2;
            this.label504.Text = "ポート";
            // 
            // label502
            // 
            this.label502.AutoSize = true;
            this.label502.Location = new System.Drawing.Point(18, 70);
            this.label502.Name = "label502";
            this.label502.Size = new System.Drawing.Size(41, 12);
            this.label502.TabIndex = 2;
            this.label502.Text = "アドレス";
            // 
            // label501
            // 
            this.label501.AutoSize = true;
            this.label501.Location = new System.Drawing.Point(218, 42);
            this.label501.Name = "label501";
            this.label501.Size = new System.Drawing.Size(98, 12);
            this.label501.TabIndex = 1;
            this.label501.Text = "※再起動後に有効";
            // 
            // radioButton502_SpecifyProxy
            // 
            this.radioButton502_SpecifyProxy.AutoSize = true;
            this.radioButton502_SpecifyProxy.Location = new System.Drawing.Point(16, 40);
            this.radioButton502_SpecifyProxy.Name = "radioButton502_SpecifyProxy";
            this.radioButton502_SpecifyProxy.Size = new System.Drawing.Size(94, 16);
            this.radioButton502_SpecifyProxy.TabIndex = 0;
            this.radioButton502_SpecifyProxy.TabStop = true;
            this.radioButton502_SpecifyProxy.Text = "プロキシを指定";
            this.radioButton502_SpecifyProxy.UseVisualStyleBackColor = true;
            // 
            // radioButton501_DefalutProxy
            // 
            this.radioButton501_DefalutProxy.AutoSize = true;
            this.radioButton501_DefalutProxy.Location = new System.Drawing.Point(16, 18);
            this.radioButton501_DefalutProxy.Name = "radioButton501_DefalutProxy";
            this.radioButton501_DefalutProxy.Size = new System.Drawing.Size(251, 16);
            this.radioButton501_DefalutProxy.TabIndex = 0;
            this.radioButton501_DefalutProxy.TabStop = true;
            this.radioButton501_DefalutProxy.Text = "インターネットオプションのプロキシ設定を使用する";
            this.radioButton501_DefalutProxy.UseVisualStyleBackColor = true;
            // 
            // tabPage600_Others
            // 
            this.tabPage600_Others.Controls.Add(this.label601);
            this.tabPage600_Others.Controls.Add(this.checkBox605_IsMouseWheelEffectedUnderCursor);
            this.tabPage600_Others.Controls.Add(this.checkBox604_HideErrorWhileDownloading);
            this.tabPage600_Others.Controls.Add(this.checkBox603_IsAllColumnSelectedInDownloadList);
            this.tabPage600_Others.Controls.Add(this.checkBox602_IsAllSaveTreeExpandAtStartUp);
            this.tabPage600_Others.Controls.Add(this.checkBox601_IsKeyAddedToFilename);
            this.tabPage600_Others.Location = new System.Drawing.Point(4, 21);
            this.tabPage600_Others.Name = "tabPage600_Others";
            this.tabPage600_Others.Size = new System.Drawing.Size(372, 242);
            this.tabPage600_Others.TabIndex = 5;
            this.tabPage600_Others.Text = "その他";
            this.tabPage600_Others.UseVisualStyleBackColor = true;
            // 
            // label601
            // 
            this.label601.AutoSize = true;
            this.label601.Location = new System.Drawing.Point(31, 82);
            this.label601.Name = "label601";
            this.label601.Size = new System.Drawing.Size(223, 12);
            this.label601.TabIndex = 1;
            this.label601.Text = "※Vistaでは行全体を選択しない方がいいかも";
            // 
            // checkBox605_IsMouseWheelEffectedUnderCursor
            // 
            this.checkBox605_IsMouseWheelEffectedUnderCursor.AutoSize = true;
            this.checkBox605_IsMouseWheelEffectedUnderCursor.Location = new System.Drawing.Point(13, 127);
            this.checkBox605_IsMouseWheelEffectedUnderCursor.Name = "checkBox605_IsMouseWheelEffectedUnderCursor";
            this.checkBox605_IsMouseWheelEffectedUnderCursor.Size = new System.Drawing.Size(302, 16);
            this.checkBox605_IsMouseWheelEffectedUnderCursor.TabIndex = 0;
            this.checkBox605_IsMouseWheelEffectedUnderCursor.Text = "マウスホイールの回転はポインタ直下のウインドウで処理する";
            this.checkBox605_IsMouseWheelEffectedUnderCursor.UseVisualStyleBackColor = true;
            // 
            // checkBox604_HideErrorWhileDownloading
            // 
            this.checkBox604_HideErrorWhileDownloading.AutoSize = true;
            this.checkBox604_HideErrorWhileDownloading.Location = new System.Drawing.Point(13, 105);
            this.checkBox604_HideErrorWhileDownloading.Name = "checkBox604_HideErrorWhileDownloading";
            this.checkBox604_HideErrorWhileDownloading.Size = new System.Drawing.Size(191, 16);
            this.checkBox604_HideErrorWhileDownloading.TabIndex = 0;
            this.checkBox604_HideErrorWhileDownloading.Text = "ダウンロード中のエラーは表示しない";
            this.checkBox604_HideErrorWhileDownloading.UseVisualStyleBackColor = true;
            // 
            // checkBox603_IsAllColumnSelectedInDownloadList
            // 
            this.checkBox603_IsAllColumnSelectedInDownloadList.AutoSize = true;
            this.checkBox603_IsAllColumnSelectedInDownloadList.Location = new System.Drawing.Point(13, 61);
            this.checkBox603_IsAllColumnSelectedInDownloadList.Name = "checkBox603_IsAllColumnSelectedInDownloadList";
            this.checkBox603_IsAllColumnSelectedInDownloadList.Size = new System.Drawing.Size(300, 16);
            this.checkBox603_IsAllColumnSelectedInDownloadList.TabIndex = 0;
            this.checkBox603_IsAllColumnSelectedInDownloadList.Text = "ダウンロードのリストは行全体を選択する(再起動後に有効)";
            this.checkBox603_IsAllColumnSelectedInDownloadList.UseVisualStyleBackColor = true;
            // 
            // checkBox602_IsAllSaveTreeExpandAtStartUp
            // 
            this.checkBox602_IsAllSaveTreeExpandAtStartUp.AutoSize = true;
            this.checkBox602_IsAllSaveTreeExpandAtStartUp.Location = new System.Drawing.Point(13, 39);
            this.checkBox602_IsAllSaveTreeExpandAtStartUp.Name = "checkBox602_IsAllSaveTreeExpandAtStartUp";
            this.checkBox602_IsAllSaveTreeExpandAtStartUp.Size = new System.Drawing.Size(168, 16);
            this.checkBox602_IsAllSaveTreeExpandAtStartUp.TabIndex = 0;
            this.checkBox602_IsAllSaveTreeExpandAtStartUp.Text = "ツリーを起動時に全て展開する";
            this.checkBox602_IsAllSaveTreeExpandAtStartUp.UseVisualStyleBackColor = true;
            // 
            // checkBox601_IsKeyAddedToFilename
            // 
            this.checkBox601_IsKeyAddedToFilename.AutoSize = true;
            this.checkBox601_IsKeyAddedToFilename.Location = new System.Drawing.Point(13, 17);
            this.checkBox601_IsKeyAddedToFilename.Name = "checkBox601_IsKeyAddedToFilename";
            this.checkBox601_IsKeyAddedToFilename.Size = new System.Drawing.Size(256, 16);
            this.checkBox601_IsKeyAddedToFilename.TabIndex = 0;
            this.checkBox601_IsKeyAddedToFilename.Text = "ダウンロードするファイル名にsm******を追加する";
            this.checkBox601_IsKeyAddedToFilename.UseVisualStyleBackColor = true;
            // 
            // button001_Ok
            // 
            this.button001_Ok.Location = new System.Drawing.Point(233, 286);
            this.button001_Ok.Name = "button001_Ok";
            this.button001_Ok.Size = new System.Drawing.Size(75, 23);
            this.button001_Ok.TabIndex = 1;
            this.button001_Ok.Text = "OK";
            this.button001_Ok.UseVisualStyleBackColor = true;
            this.button001_Ok.Click += new System.EventHandler(this.button001_Ok_Click);
            // 
            // button002_Cancel
            // 
            this.button002_Cancel.Location = new System.Drawing.Point(316, 286);
            this.button002_Cancel.Name = "button002_Cancel";
            this.button002_Cancel.Size = new System.Drawing.Size(75, 23);
            this.button002_Cancel.TabIndex = 2;
            this.button002_Cancel.Text = "キャンセル";
            this.button002_Cancel.UseVisualStyleBackColor = true;
            this.button002_Cancel.Click += new System.EventHandler(this.button002_Cancel_Click);
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // SettingsForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(406, 318);
            this.Controls.Add(this.button002_Cancel);
            this.Controls.Add(this.button001_Ok);
            this.Controls.Add(this.tabControl01_Settings);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "SettingsForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.Text = "設定";
            this.tabControl01_Settings.ResumeLayout(false);
            this.tabPage100_General.ResumeLayout(false);
            this.tabPage100_General.PerformLayout();
            this.tabPage200_Browser.ResumeLayout(false);
            this.groupBox202.ResumeLayout(false);
            this.groupBox202.PerformLayout();
            this.groupBox201.ResumeLayout(false);
            this.groupBox201.PerformLayout();
            this.tabPage300_Login.ResumeLayout(false);
            this.tabPage300_Login.PerformLayout();
            this.groupBox301.ResumeLayout(false);
            this.groupBox301.PerformLayout();
            this.tabPage400_SwfPlay.ResumeLayout(false);
            this.tabPage400_SwfPlay.PerformLayout();
            this.groupBox401.ResumeLayout(false);
            this.groupBox401.PerformLayout();
            this.tabPage500_Proxy.ResumeLayout(false);
            this.groupBox502.ResumeLayout(false);
            this.groupBox502.PerformLayout();
            this.groupBox501.ResumeLayout(false);
            this.groupBox501.PerformLayout();
            this.tabPage600_Others.ResumeLayout(false);
            this.tabPage600_Others.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private BoonSerializableConfig boonConfig_;
        private System.Windows.Forms.TabControl tabControl01_Settings;
        private System.Windows.Forms.TabPage tabPage100_General;
        private System.Windows.Forms.TabPage tabPage200_Browser;
        private System.Windows.Forms.TabPage tabPage300_Login;
        private System.Windows.Forms.TabPage tabPage400_SwfPlay;
        private System.Windows.Forms.TabPage tabPage500_Proxy;
        private System.Windows.Forms.TabPage tabPage600_Others;
        private System.Windows.Forms.Button button001_Ok;
        private System.Windows.Forms.Button button002_Cancel;
        private System.Windows.Forms.Label label102;
        private System.Windows.Forms.ComboBox comboBox101_StartUpStatus;
        private System.Windows.Forms.Label label101;
        private System.Windows.Forms.Button button101_UseCurrentPageAsHome;
        private System.Windows.Forms.TextBox textBox101_HomeUrl;
        private System.Windows.Forms.Label label104;
        private System.Windows.Forms.Label label103;
        private System.Windows.Forms.Button button102_SelectSaveFolder;
        private System.Windows.Forms.TextBox textBox102_SaveFolder;
        private System.Windows.Forms.Label label105;
        private System.Windows.Forms.TextBox textBox103_MaxDownloadConnections;
        private System.Windows.Forms.GroupBox groupBox202;
        private System.Windows.Forms.GroupBox groupBox201;
        private System.Windows.Forms.ComboBox comboBox201;
        private System.Windows.Forms.Label label203;
        private System.Windows.Forms.Label label202;
        private System.Windows.Forms.Label label201;
        private System.Windows.Forms.RadioButton radioButton202_ExternalBrowser;
        private System.Windows.Forms.RadioButton radioButton201_DefaultBrowser;
        private System.Windows.Forms.CheckBox checkBox201_IsTitleStringDeleted;
        private System.Windows.Forms.TextBox textBox203_HistoryExpireDate;
        private System.Windows.Forms.TextBox textBox201_MaxTabTitleTextCount;
        private System.Windows.Forms.Label label204;
        private System.Windows.Forms.Button button201_SelectBrowserProgram;
        private System.Windows.Forms.TextBox textBox204_BrowserProgram;
        private System.Windows.Forms.CheckBox checkBox301_IsAutoLoginEnabled;
        private System.Windows.Forms.GroupBox groupBox301;
        private System.Windows.Forms.TextBox textBox302_LoginPassword;
        private System.Windows.Forms.TextBox textBox301_LoginMailAddress;
        private System.Windows.Forms.Label label1302;
        private System.Windows.Forms.Label label301;
        private System.Windows.Forms.GroupBox groupBox401;
        private System.Windows.Forms.RadioButton radioButton401_PlaySwfOnLocalPlayer;
        private System.Windows.Forms.Label label401;
        private System.Windows.Forms.Button button401_SelectSwfPlayer;
        private System.Windows.Forms.TextBox textBox401_SwfPlayerProgram;
        private System.Windows.Forms.RadioButton radioButton402_PlaySwfOnBrowser;
        private System.Windows.Forms.GroupBox groupBox502;
        private System.Windows.Forms.GroupBox groupBox501;
        private System.Windows.Forms.RadioButton radioButton502_SpecifyProxy;
        private System.Windows.Forms.RadioButton radioButton501_DefalutProxy;
        private System.Windows.Forms.TextBox textBox503_ProxyException;
        private System.Windows.Forms.TextBox textBox502_ProxyPort;
        private System.Windows.Forms.TextBox textBox501_ProxyAddress;
        private System.Windows.Forms.Label label503;
        private System.Windows.Forms.Label label504;
        private System.Windows.Forms.Label label502;
        private System.Windows.Forms.Label label501;
        private System.Windows.Forms.Button button501_SelectProxyProgram;
        private System.Windows.Forms.TextBox textBox505_LocalProxyProgramInvokeWaitSeconds;
        private System.Windows.Forms.TextBox textBox504_LocalProxyProgram;
        private System.Windows.Forms.CheckBox checkBox501_InvokeProxyAtStartUp;
        private System.Windows.Forms.Label label505;
        private System.Windows.Forms.CheckBox checkBox605_IsMouseWheelEffectedUnderCursor;
        private System.Windows.Forms.CheckBox checkBox604_HideErrorWhileDownloading;
        private System.Windows.Forms.CheckBox checkBox603_IsAllColumnSelectedInDownloadList;
        private System.Windows.Forms.CheckBox checkBox602_IsAllSaveTreeExpandAtStartUp;
        private System.Windows.Forms.CheckBox checkBox601_IsKeyAddedToFilename;
        private System.Windows.Forms.Label label601;
        private System.Windows.Forms.TextBox textBox202_DeleteTitleString;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
    }
}
