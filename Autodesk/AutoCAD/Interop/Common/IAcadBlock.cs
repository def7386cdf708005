/*
 * Declares a COM block as an enumerable collection of entities that also carries the IAcadObject
 * members. Item has DispId 0, the dispatch default member, so the block can be indexed; Count and
 * the read-write Name complete it.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AutoCAD.Interop.Common
{
	[DefaultMember("Item")]
	[Guid("D113FB37-DE17-4644-8540-B2D35F1272FB")]
	[ComImport]
	public interface IAcadBlock : IAcadObject, IEnumerable
	{
		[DispId(0)]
		[return: MarshalAs(UnmanagedType.Interface)]
		AcadEntity Item([In][MarshalAs(UnmanagedType.Struct)] object Index);

		[DispId(1536)]
		int Count
		{
			[DispId(1536)]
			get;
		}

		[DispId(1537)]
		string Name
		{
			[DispId(1537)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[DispId(1537)]
			[param: In]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}

	}
}
