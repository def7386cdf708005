/*
 * Chooses which entity is extended; acExtendBoth (3) is ThisEntity (1) and OtherEntity (2)
 * combined bitwise.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AutoCAD.Interop.Common
{
	[Guid("7A4C5154-DCA5-4AB1-9B3E-42866E243789")]
	public enum AcExtendOption
	{
		acExtendNone = 0,
		acExtendThisEntity = 1,
		acExtendOtherEntity = 2,
		acExtendBoth = 3
	}
}
