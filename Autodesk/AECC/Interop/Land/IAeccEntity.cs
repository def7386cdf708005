using System;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.AECC.Interop.Land
{
	/// <summary>
	/// Base of the Civil 3D land entities, such as IAeccLandFeatureLine.
	/// </summary>
	public interface IAeccEntity : AcadEntity
	{
	}
}
