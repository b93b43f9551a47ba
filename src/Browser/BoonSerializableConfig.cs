/*
 * Holds the application's user settings and saves them to, and loads them from, an XML file in the
 * startup folder. The constructor fills every private backing field from the nested DefaultValue
 * class. deserializeConfigValue reads the file into a second instance and copies all of its fields
 * onto this one, so settings missing from the file keep their defaults. Property setters clamp or
 * validate numbers and the proxy port, and these checks also run while the file is read. The
 * password reaches the file only in user-protected form, through a separate property.
 */
using System;
using System.Xml;
using System.Xml.Serialization;
using System.IO;
using System.Windows.Forms;
using System.Text.RegularExpressions; 
using System.Text;
using System.Security.Cryptography;
namespace Browser
{
	[Serializable, XmlRoot("BoonConfigSerializableRoot")]
	public class BoonSerializableConfig
	{
		private int startUpStatus_;
		private string homeUrl_;
		private string saveFolderPath_;
		private int maxDownloadConnections_;
		private int maxTitleTextCount_;
		private bool isTitleStringDeleted_;
		private string deleteTitleString_;
		private int historyExpiredDate_;
		private bool isDefaultBrowserProgram_;
		private string browserProgram_;
		private bool isAutoLoginEnabled_;
		private string loginMailAddress_;
		private string loginPassword_;
		private bool isSwfPlayedOnLocalPlayer_;
		private string swfPlayerProgram_;
		private bool isDefaultProxy_;
		private string proxyAddress_;
		private string proxyPort_;
		private string proxyException_;
		private bool isLocalProxyInvokedAtStartUp_;
		private string localProxyProgram_;
		private int localProxyProgramInvokeWaitSeconds_;
		private bool isKeyAddedToFilename_;
		private bool isAllSaveTreeExpandAtStartUp_;
		private bool isAllColumnSelectedInDownloadList_;
		private bool hideErrorWhileDownloading_;
		private bool isMouseWheelEffectedUnderCursor_;

		/// <summary>
		/// Collects XML elements that match no property, so they survive a load and are written
		/// back by serializeConfigValue. Because it is a public instance field, the reflection loop
		/// in deserializeConfigValue copies it too.
		/// </summary>
		[XmlAnyElement]
		public XmlElement[] Any;

		/// <summary>
		/// A fresh instance is usable without any file. XmlSerializer's own instance also starts
		/// from these same defaults before it applies the elements it finds.
		/// </summary>
		public BoonSerializableConfig()
		{
			startUpStatus_ = DefaultValue.startUpStatus;
			homeUrl_ = DefaultValue.homeUrl;
			saveFolderPath_ = DefaultValue.saveFolderPath;
			maxDownloadConnections_ = DefaultValue.maxDownloadConnections;
			maxTitleTextCount_ = DefaultValue.maxTitleTextCount;
			isTitleStringDeleted_ = DefaultValue.isTitleStringDeleted;
			deleteTitleString_ = DefaultValue.deleteTitleString;
			historyExpiredDate_ = DefaultValue.historyExpiredDate;
			isDefaultBrowserProgram_ = DefaultValue.isDefaultBrowserProgram;
			browserProgram_ = DefaultValue.browserProgram;
			isAutoLoginEnabled_ = DefaultValue.isAutoLoginEnabled;
			loginMailAddress_ = DefaultValue.loginMailAddress;
			loginPassword_ = DefaultValue.loginPassword;
			isSwfPlayedOnLocalPlayer_ = DefaultValue.isSwfPlayedOnLocalPlayer;
			swfPlayerProgram_ = DefaultValue.swfPlayerProgram;
			isDefaultProxy_ = DefaultValue.isDefalutProxy;
			proxyAddress_ = DefaultValue.proxyAddress;
			proxyPort_ = DefaultValue.proxyPort;
			proxyException_ = DefaultValue.proxyException;
			isLocalProxyInvokedAtStartUp_ = DefaultValue.isLocalProxyInvokedAtStartUp;
			localProxyProgram_ = DefaultValue.localProxyProgram;
			localProxyProgramInvokeWaitSeconds_ = DefaultValue.localProxyProgramInvokeWaitSeconds;
			isKeyAddedToFilename_ = DefaultValue.isKeyAddedToFilename;
			isAllSaveTreeExpandAtStartUp_ = DefaultValue.isAllSaveTreeExpandAtStartUp;
			isAllColumnSelectedInDownloadList_ = DefaultValue.isAllColumnSelectedInDownloadList;
			hideErrorWhileDownloading_ = DefaultValue.hideErrorWhileDownloading;
			isMouseWheelEffectedUnderCursor_ = DefaultValue.isMouseWheelEffectedUnderCursor;
		}
        
		/// <summary>
		/// Serialize
		/// </summary>
		public void serializeConfigValue()
		{
			// This root name matches the class's XmlRoot, so the files written and read by the two
			// methods agree.
			XmlSerializer xmlSerializer = new XmlSerializer( typeof(BoonSerializableConfig),
				new XmlRootAttribute("BoonConfigSerializableRoot") );
			// FileMode.Create replaces any existing file at this fixed path in the startup folder.
			using( FileStream fs = new FileStream(Application.StartupPath + "\\boonConfig.xml", FileMode.Create) )
			{
				// Only the public properties are written, not the private fields. loginPassword is
				// skipped, and the password goes out through protectedLoginPassword under the
				// element name loginPassword.
				xmlSerializer.Serialize(fs, this);
				fs.Close();
			}
		}

		public void deserializeConfigValue()
		{
			try
			{
			XmlSerializer xmlSerializer = new XmlSerializer( typeof(BoonSerializableConfig),
				new XmlRootAttribute("BoonConfigSerializableRoot") );
			// FileMode.Open throws if the file does not exist, and the catch below then handles
			// it.
			using( FileStream fs = new FileStream(Application.StartupPath + "\\boonConfig.xml", FileMode.Open) )
			{
				// Deserialize builds a new instance through the constructor and then calls the
				// property setters, so clamping and the port checks apply to values from the file.
				BoonSerializableConfig config = (BoonSerializableConfig)xmlSerializer.Deserialize(fs);
				// Copies every instance field, public and private (Any included), from the loaded
				// instance onto this one, which updates the existing object in place. Fields are
				// set directly, so the setters do not run a second time.
				foreach( System.Reflection.FieldInfo field in typeof(BoonSerializableConfig).GetFields(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic) )
					field.SetValue(this, field.GetValue(config));
				fs.Close();
			}
			}
			catch(Exception)
			{
				// If opening or reading the file fails, no field has been copied yet. The instance
				// keeps its current values, which are the defaults when it was just constructed.
				MessageBox.Show("De-Serialize Error : Loaded Default Settings");
			}
		}

		[XmlElement(ElementName="startUpStatus", IsNullable = false)]
		public int startUpStatus
		{
			get{ return startUpStatus_; }
			set{ startUpStatus_ = value; }
		}

		[XmlElement(ElementName="homeUrl", IsNullable = false)]
		public string homeUrl
		{
			get{ return homeUrl_; }
			set{ homeUrl_ = value; }
		}

		[XmlElement(ElementName="saveFolderPath", IsNullable = false)]
		public string saveFolderPath
		{
			get{ return saveFolderPath_; }
			set{ saveFolderPath_ = value; }
		}

		[XmlElement(ElementName="maxDownloadConnections", IsNullable = false)]
		public int maxDownloadConnections
		{
			get{ return maxDownloadConnections_; }
			set{
				// Clamped to 0..3; for example, 5 is stored as 3 and -2 as 0.
				if( 0 > value ) maxDownloadConnections_ = 0;
				else if( 3 < value ) maxDownloadConnections_ = 3;
				else maxDownloadConnections_ = value;
			}
		}

		[XmlElement(ElementName="maxTitleTextCount", IsNullable = false)]
		public int maxTitleTextCount
		{
			get{ return maxTitleTextCount_; }
			set{
				// Clamped to 0..99; 150 is stored as 99.
				if( 99 < value ) maxTitleTextCount_ = 99;
				else if( 0 > value ) maxTitleTextCount_ = 0;
				else maxTitleTextCount_ = value;
			}
		}

		[XmlElement(ElementName="isTitleStringDeleted", IsNullable = false)]
		public bool isTitleStringDeleted
		{
			get{ return isTitleStringDeleted_; }
			set{ isTitleStringDeleted_ = value; }
		}

		[XmlElement(ElementName="deleteTitleString", IsNullable = false)]
		public string deleteTitleString
		{
			get{ return deleteTitleString_; }
			set{ deleteTitleString_ = value; }
		}

		[XmlElement(ElementName="historyExpiredDate", IsNullable = false)]
		public int historyExpiredDate
		{
			get{ return historyExpiredDate_; }
			set{
				// Clamped to 1..999; 0 becomes 1 and 1500 becomes 999.
				if( 1 > value ) historyExpiredDate_ = 1;
				else if( 999 < value ) historyExpiredDate_ = 999;
				else historyExpiredDate_ = value;
			}
		}

		[XmlElement(ElementName="isDefaultBrowserProgram", IsNullable = false)]
		public bool isDefaultBrowserProgram
		{
			get{ return isDefaultBrowserProgram_; }
			set{ isDefaultBrowserProgram_ = value; }
		}

		[XmlElement(ElementName="browserProgram", IsNullable = false)]
		public string browserProgram
		{
			get{ return browserProgram_; }
			set{ browserProgram_ = value; }
		}
		
		[XmlElement(ElementName="isAutoLoginEnabled", IsNullable = false)]
		public bool isAutoLoginEnabled
		{
			get{ return isAutoLoginEnabled_; }
			set{ isAutoLoginEnabled_ = value; }
		}

		[XmlElement(ElementName="loginMailAddress", IsNullable = false)]
		public string loginMailAddress
		{
			get{ return loginMailAddress_; }
			set{ loginMailAddress_ = value; }
		}

		/// <summary>
		/// Kept out of the XML so this property never writes the plain text; protectedLoginPassword
		/// carries the value instead.
		/// </summary>
		[XmlIgnore]
		public string loginPassword
		{
			get{ return loginPassword_; }
			set{ loginPassword_ = value; }
		}

		/// <summary>
		/// The password as the file holds it: protected for the current user. A password that an
		/// earlier file holds in plain text is read as it is.
		/// </summary>
		[XmlElement(ElementName="loginPassword", IsNullable = false)]
		public string protectedLoginPassword
		{
			// Each read encrypts the current password with Windows data protection for the current
			// user and returns it as Base64. The stored value can therefore be decrypted only
			// under the same Windows account.
			get{ return Convert.ToBase64String( ProtectedData.Protect(Encoding.UTF8.GetBytes(loginPassword_), null, DataProtectionScope.CurrentUser) ); }
			set{
				try
				{
					// Reverses the getter: Base64 decode, unprotect for the current user, then
					// UTF-8 decode.
					loginPassword_ = Encoding.UTF8.GetString( ProtectedData.Unprotect(Convert.FromBase64String(value), null, DataProtectionScope.CurrentUser) );
				}
				catch(Exception)
				{
					// Any failure stores the element text exactly as given. Causes include text
					// that is not Base64 or data protected for another user. For example, a plain
					// "secret" is six characters, not a multiple of four, so Base64 decoding
					// throws and it is kept verbatim.
					loginPassword_ = value;
				}
			}
		}

		[XmlElement(ElementName="isSwfPlayedOnLocalPlayer", IsNullable = false)]
		public bool isSwfPlayedOnLocalPlayer
		{
			get{ return isSwfPlayedOnLocalPlayer_; }
			set{ isSwfPlayedOnLocalPlayer_ = value; }
		}

		[XmlElement(ElementName="swfPlayerProgram", IsNullable = false)]
		public string swfPlayerProgram
		{
			get{ return swfPlayerProgram_; }
			set{ swfPlayerProgram_ = value; }
		}

		[XmlElement(ElementName="isDefaultProxy", IsNullable = false)]
		public bool isDefaultProxy
		{
			get{ return isDefaultProxy_; }
			set{ isDefaultProxy_ = value; }
		}

		[XmlElement(ElementName="proxyAddress", IsNullable = false)]
		public string proxyAddress
		{
			get{ return proxyAddress_; }
			set{ proxyAddress_ = value; }
		}

		[XmlElement(ElementName="proxyPort", IsNullable = false)]
		public string proxyPort
		{
			get{ return proxyPort_; }
			set{
				int number;

				// Rejects empty text and anything containing a non-digit, so "80a" and "-1" are
				// both refused.
				if( "".Equals(value) || Regex.IsMatch(value, "[^0-9]") )
				{
					// An invalid value is ignored rather than raising an error, so the previous
					// port stays. An empty element in the file therefore leaves the default in
					// place.
					return;
				}
				else
				{
					// A run of digits can still overflow int, such as "99999999999", which
					// TryParse rejects.
					if( !int.TryParse( value, out number ) ) return;
					// Range 0..65535: "70000" passes the digit check but is dropped here. The
					// input text, not number, is stored, so "0080" keeps its leading zeros.
					if( 0 > number || 65535 < number ) return;
					proxyPort_ = value;
				}
			}
		}

		[XmlElement(ElementName="proxyException", IsNullable = false)]
		public string proxyException
		{
			get{ return proxyException_; }
			set{ proxyException_ = value; }
		}

		[XmlElement(ElementName="isLocalProxyInvokedAtStartUp", IsNullable = false)]
		public bool isLocalProxyInvokedAtStartUp
		{
			get{ return isLocalProxyInvokedAtStartUp_; }
			set{ isLocalProxyInvokedAtStartUp_ = value; }
		}

		[XmlElement(ElementName="localProxyProgram", IsNullable = false)]
		public string localProxyProgram
		{
			get{ return localProxyProgram_; }
			set{ localProxyProgram_ = value; }
		}

		[XmlElement(ElementName="localProxyProgramInvokeWaitSeconds", IsNullable = false)]
		public int localProxyProgramInvokeWaitSeconds
		{
			get{ return localProxyProgramInvokeWaitSeconds_; }
			set{
				// Clamped to 1..99 seconds; 0 becomes 1.
				if( 1 > value ) localProxyProgramInvokeWaitSeconds_ = 1;
				else if( 99 < value ) localProxyProgramInvokeWaitSeconds_ = 99;
				else localProxyProgramInvokeWaitSeconds_ = value;
			}
		}

		[XmlElement(ElementName="isKeyAddedToFilename", IsNullable = false)]
		public bool isKeyAddedToFilename
		{
			get{ return isKeyAddedToFilename_; }
			set{ isKeyAddedToFilename_ = value; }
		}

		[XmlElement(ElementName="isAllSaveTreeExpandAtStartUp", IsNullable = false)]
		public bool isAllSaveTreeExpandAtStartUp
		{
			get{ return isAllSaveTreeExpandAtStartUp_; }
			set{ isAllSaveTreeExpandAtStartUp_ = value; }
		}

		[XmlElement(ElementName="isAllColumnSelectedInDownloadList", IsNullable = false)]
		public bool isAllColumnSelectedInDownloadList
		{
			get{ return isAllColumnSelectedInDownloadList_; }
			set{ isAllColumnSelectedInDownloadList_ = value; }
		}

		[XmlElement(ElementName="hideErrorWhileDownloading", IsNullable = false)]
		public bool hideErrorWhileDownloading
		{
			get{ return hideErrorWhileDownloading_; }
			set{ hideErrorWhileDownloading_ = value; }
		}

		[XmlElement(ElementName="isMouseWheelEffectedUnderCursor", IsNullable = false)]
		public bool isMouseWheelEffectedUnderCursor
		{
			get{ return isMouseWheelEffectedUnderCursor_; }
			set{ isMouseWheelEffectedUnderCursor_ = value; }
		}

		/// <summary>
		/// These values are set once when the type initializes. saveFolderPath is resolved at that
		/// moment from the user's Personal (documents) folder.
		/// </summary>
		static class DefaultValue
		{
			public static readonly int startUpStatus = 0;
			public static readonly string homeUrl = "http://www.nicovideo.jp";
			public static readonly string saveFolderPath = Environment.GetFolderPath( Environment.SpecialFolder.Personal );
			public static readonly int maxDownloadConnections = 1;
			public static readonly int maxTitleTextCount = 0;
			public static readonly bool isTitleStringDeleted = true;
			public static readonly string deleteTitleString = "ニコニコ動画(夏)";
			public static readonly int historyExpiredDate = 14;
			public static readonly bool isDefaultBrowserProgram = true;
			public static readonly string browserProgram = "";
			public static readonly bool isAutoLoginEnabled = false;
			public static readonly string loginMailAddress = "";
			public static readonly string loginPassword = "";
			public static readonly bool isSwfPlayedOnLocalPlayer = false;
			public static readonly string swfPlayerProgram = "";
			public static readonly bool isDefalutProxy = true;
			public static readonly string proxyAddress = "";
			public static readonly string proxyPort = "";
			public static readonly string proxyException = "";
			public static readonly bool isLocalProxyInvokedAtStartUp = false;
			public static readonly string localProxyProgram = "";
			public static readonly int localProxyProgramInvokeWaitSeconds = 3;
			public static readonly bool isKeyAddedToFilename = false;
			public static readonly bool isAllSaveTreeExpandAtStartUp = false;
			public static readonly bool isAllColumnSelectedInDownloadList = false;
			public static readonly bool hideErrorWhileDownloading = false;
			public static readonly bool isMouseWheelEffectedUnderCursor = false;
		}
	}
}
