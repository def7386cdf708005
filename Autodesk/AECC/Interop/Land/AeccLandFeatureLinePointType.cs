/*
 * Selects which feature line points to return; All (3) is PI (1) and Elevation (2) combined
 * bitwise.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AECC.Interop.Land
{
	[Guid("E932051F-0069-4186-8DF9-3D5372B7DC57")]
	public enum AeccLandFeatureLinePointType
	{
		aeccLandFeatureLinePointPI = 1,
		aeccLandFeatureLinePointElevation = 2,
		aeccLandFeatureLinePointAll = 3
	}
}
