/*
 * Declares COM helpers for interactive input and point math: picking a point, computing a polar
 * point from an angle and a distance, picking an entity and showing a prompt message.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AutoCAD.Interop
{
	[Guid("E3715A96-30C7-40BB-A011-29EFA53F4A6B")]
	[ComImport]
	public interface IAcadUtility
	{
		[DispId(1610743824)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetPoint([In][Optional][MarshalAs(UnmanagedType.Struct)] object Point, [In][Optional][MarshalAs(UnmanagedType.Struct)] object Prompt);

		[DispId(1610743825)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object PolarPoint([In][MarshalAs(UnmanagedType.Struct)] object Point, [In] double Angle, [In] double Distance);

		/// <summary>
		/// Results come back through out parameters: the picked object as IDispatch and the pick
		/// point as a VARIANT.
		/// </summary>
		[DispId(1610743827)]
		void GetEntity([MarshalAs(UnmanagedType.IDispatch)] out object Object, [MarshalAs(UnmanagedType.Struct)] out object PickedPoint, [In][Optional][MarshalAs(UnmanagedType.Struct)] object Prompt);

		[DispId(1610743828)]
		void Prompt([In][MarshalAs(UnmanagedType.BStr)] string Message);
	}
}
