/*
 * Nine cell alignments in row order, numbered 1 to 9 from top left to bottom right by implicit
 * increments.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AutoCAD.Interop.Common
{
	[Guid("FED89035-C89D-4AF2-A380-CBC837A4B4FA")]
	public enum AcCellAlignment
	{
		acTopLeft = 1,
		acTopCenter,
		acTopRight,
		acMiddleLeft,
		acMiddleCenter,
		acMiddleRight,
		acBottomLeft,
		acBottomCenter,
		acBottomRight
	}
}
