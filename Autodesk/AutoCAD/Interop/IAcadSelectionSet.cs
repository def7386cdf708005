/*
 * Declares a COM selection set of entities, enumerable and indexed through Item at DispId 0.
 * Select fills the set in an AcSelect mode; Clear and Delete act through their own DispIds.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Autodesk.AutoCAD.Interop
{
	[DefaultMember("Item")]
	[Guid("A1B4F61C-E3AE-4ADA-B0FA-135D7AFFF653")]
	[ComImport]
	public interface IAcadSelectionSet : IEnumerable
	{
		[DispId(0)]
		[return: MarshalAs(UnmanagedType.Interface)]
		Common.AcadEntity Item([In][MarshalAs(UnmanagedType.Struct)] object Index);

		[DispId(1)]
		int Count
		{
			[DispId(1)]
			get;
		}

		[DispId(9)]
		void Clear();

		/// <summary>
		/// Points and filters are optional VARIANTs; any left out are passed to COM as missing
		/// arguments.
		/// </summary>
		[DispId(10)]
		void Select([In] Common.AcSelect Mode, [In][Optional][MarshalAs(UnmanagedType.Struct)] object Point1, [In][Optional][MarshalAs(UnmanagedType.Struct)] object Point2, [In][Optional][MarshalAs(UnmanagedType.Struct)] object FilterType, [In][Optional][MarshalAs(UnmanagedType.Struct)] object FilterData);

		[DispId(14)]
		void Delete();
	}
}
