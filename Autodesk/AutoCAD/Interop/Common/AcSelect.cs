/*
 * Selection modes numbered 0 to 7, given as the Mode argument of IAcadSelectionSet.Select, which
 * takes optional points and filters alongside.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AutoCAD.Interop.Common
{
	[Guid("3513A33B-6330-4279-B89B-C81C0D9DFB1B")]
	public enum AcSelect
	{
		acSelectionSetWindow = 0,
		acSelectionSetCrossing = 1,
		acSelectionSetFence = 2,
		acSelectionSetPrevious = 3,
		acSelectionSetLast = 4,
		acSelectionSetAll = 5,
		acSelectionSetWindowPolygon = 6,
		acSelectionSetCrossingPolygon = 7
	}
}
