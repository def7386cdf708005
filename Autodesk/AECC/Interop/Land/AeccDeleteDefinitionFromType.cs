/*
 * Chooses where a definition is deleted from; the value 3 is 1 and 2 combined bitwise.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AECC.Interop.Land
{
	[Guid("E9320240-0069-4186-8DF9-3D5372B7DC57")]
	public enum AeccDeleteDefinitionFromType
	{
		aeccDeleteFromDrawing = 1,
		aeccDeleteFromSurface,
		aeccDeleteFromDrawingAndSurface = 3
	}
}
