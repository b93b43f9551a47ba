/*
 * Byte flag enums for favorites: Page and Folder each combine a kind bit (0x10, 0x20) with a
 * content bit.
 */
using System.Windows.Forms;

namespace FavoriteManage
{
	public enum FavoriteItemType : byte
	{
		_UrlIncluded = 0x01,
		_ChildrenIncluded = 0x02,

		Page = 0x10 | _UrlIncluded,
		Folder = 0x20 | _ChildrenIncluded,
	}

	public enum ActionFrags : byte
	{
		ActOnLeftSingle = 0x01,
		ActOnLeftDouble = 0x02,
		Target_CurrentWindowOnLeft = 0x10,
		Target_NewWindowAll = 0x20,
	};
}
