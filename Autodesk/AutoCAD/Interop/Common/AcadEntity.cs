using System;
using System.Runtime.InteropServices;

namespace Autodesk.AutoCAD.Interop.Common
{
	/// <summary>
	/// Base of every drawing object: the members the interop definitions beside it and the
	/// plug-in reach on an object whose type is known only as an object or entity.
	/// </summary>
	public interface IAcadObject
	{
		string ObjectName { get; }
		string Handle { get; }
		long ObjectID { get; }
		void Delete();
		void Update();
		void GetXData([In] string AppName, out object XDataType, out object XDataValue);
		void SetXData([In] object XDataType, [In] object XDataValue);
	}

	/// <summary>
	/// A graphical object of the drawing; IAcadSelectionSet.Item and IAcadBlock.Item return it.
	/// </summary>
	public interface AcadEntity : IAcadObject
	{
		string EntityName { get; }
		string Layer { get; set; }
	}
}
