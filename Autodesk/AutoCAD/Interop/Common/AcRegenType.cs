/*
 * Chooses whether a regeneration covers only the active viewport (0) or all viewports (1).
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AutoCAD.Interop.Common
{
	[Guid("3C2E8122-5BE4-4A0D-8212-B2AF1A95A7D2")]
	public enum AcRegenType
	{
		acActiveViewport = 0,
		acAllViewports = 1
	}
}
