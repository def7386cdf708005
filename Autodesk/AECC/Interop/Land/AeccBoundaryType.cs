/*
 * Lists boundary kinds, each with its own bit value: 1, 2, 4 and 8.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AECC.Interop.Land
{
	[Guid("E932023E-0069-4186-8DF9-3D5372B7DC57")]
	public enum AeccBoundaryType
	{
		aeccBoundaryShow = 1,
		aeccBoundaryHide = 2,
		aeccBoundaryOuter = 4,
		aeccBoundaryDataClip = 8
	}
}
