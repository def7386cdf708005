/*
 * Names four display orientations; the values after Plan follow implicitly, so Model, Profile and
 * Section are 2, 3 and 4.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace Autodesk.AECC.Interop.Land
{
	[Guid("E932027F-0069-4186-8DF9-3D5372B7DC57")]
	public enum AeccDisplayOrientation
	{
		aeccDisplayOrientationPlan = 1,
		aeccDisplayOrientationModel,
		aeccDisplayOrientationProfile,
		aeccDisplayOrientationSection
	}
}
