/*
 * Declares a flag set for how a locked tab reacts to navigation, closing and reloading. It also
 * declares COM interop interfaces for browser navigation history. Those interfaces can create,
 * enumerate, find, count and remove history entries, or move to one, and each entry exposes a
 * title and URL.
 */
using System;
using System.Runtime.InteropServices;

namespace TabBrowser
{
	public enum TB_LockedTabBehavior : byte
	{
		AsNotLocked = 0x00,
		OpenNewOnNavigate = 0x01,
		IgnoreClose = 0x02,
		ReloadOnThis = 0x04,
		ForeBackOnThis = 0x08,
		/// <summary>
		/// Combines the first three flags: 0x01 | 0x02 | 0x04 = 0x07.
		/// </summary>
		BoonConpatible = OpenNewOnNavigate | IgnoreClose | ReloadOnThis,
	}

	/// <summary>
	/// Each Guid must equal the native interface ID. Methods must stay in native vtable order,
	/// because calls bind by slot position, not by name.
	/// </summary>
	[ComImport, Guid("7EBFDD87-AD18-11d3-A4C5-00C04F72D6B8"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	public interface ITravelLogEntry
	{
		 /// <summary>
		 /// PreserveSig returns the HRESULT as an int instead of throwing. The out pointer is a
		 /// native string, not a managed one, so the caller has to convert it.
		 /// </summary>
		 [PreserveSig]
		 int GetTitle(out IntPtr ppszTitle);
		 [PreserveSig]
		 int GetURL(out IntPtr ppszUrl);
	}

	[ComImport, Guid("6D5140C1-7436-11CE-8034-00AA006009FA"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	public interface IServiceProvider
	{
		[PreserveSig]
		int QueryService(
			ref Guid guidService,
			ref Guid riid,
			[MarshalAs(UnmanagedType.Interface)] out object ppvObject
			);
	}

	[ComImport, Guid("7EBFDD85-AD18-11d3-A4C5-00C04F72D6B8"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	public interface IEnumTravelLogEntry
	{
		/// <summary>
		/// PreserveSig keeps non-failure codes such as S_FALSE, which a COM enumerator returns when
		/// fewer than celt entries were fetched.
		/// </summary>
		[PreserveSig]
		int Next(
			[In, MarshalAs(UnmanagedType.U4)] int celt,
			[MarshalAs(UnmanagedType.Interface)] out ITravelLogEntry rgelt,
			[MarshalAs(UnmanagedType.U4)] out int pceltFetched
			);
		[PreserveSig]
		int Skip([In, MarshalAs(UnmanagedType.U4)] int celt);
		void Reset();
		void Clone([MarshalAs(UnmanagedType.Interface)] out IEnumTravelLogEntry ppenum);
	}

	[ComImport, ComVisible(false), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("7EBFDD80-AD18-11d3-A4C5-00C04F72D6B8")]
	public interface ITravelLogStg
	{
		int CreateEntry(
			[In, MarshalAs(UnmanagedType.BStr)] string pszUrl,
			[In, MarshalAs(UnmanagedType.BStr)] string pszTitle,
			[In, MarshalAs(UnmanagedType.Interface)] ITravelLogEntry ptleRelativeTo,
			[In, MarshalAs(UnmanagedType.Bool)] bool fPrepend,
			[MarshalAs(UnmanagedType.Interface)] out ITravelLogEntry pptle
			);

		int TravelTo(
			[In] ITravelLogEntry ptle
			);

		int EnumEntries(
			[In, MarshalAs(UnmanagedType.U4)] TLENUMF ptle,
			[MarshalAs(UnmanagedType.Interface)] ref IEnumTravelLogEntry ppenum
			);

		int FindEntries(
			[In, MarshalAs(UnmanagedType.U4)] TLENUMF flags,
			[In, MarshalAs(UnmanagedType.BStr)] string pszUrl,
			[MarshalAs(UnmanagedType.Interface)] out IEnumTravelLogEntry ppenum
			);

		int GetCount(
			[In, MarshalAs(UnmanagedType.U4)] TLENUMF flags,
			[MarshalAs(UnmanagedType.U4)] out int pcEntries
			);

		int RemoveEntry(
			[In, MarshalAs(UnmanagedType.Interface)] ITravelLogEntry ptle
			);

		int GetRelativeEntry(
			[In] int iOffset,
			[MarshalAs(UnmanagedType.Interface)] out ITravelLogEntry ptle
			);
	}

	public enum TLENUMF : int
	{
		TLEF_RELATIVE_INCLUDE_CURRENT =	0x01,
		TLEF_RELATIVE_BACK =				0x10,
		TLEF_RELATIVE_FORE =				0x20,
		TLEF_INCLUDE_UNINVOKEABLE =		0x40,
		/// <summary>
		/// 0x10 | 0x20 | 0x01 = 0x31, covering back, forward and the current entry.
		/// </summary>
		TLEF_ABSOLUTE =					(TLEF_RELATIVE_BACK | TLEF_RELATIVE_FORE | TLEF_RELATIVE_INCLUDE_CURRENT)
	}
}
