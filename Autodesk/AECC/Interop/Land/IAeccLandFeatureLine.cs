/*
 * Declares the COM interface for a feature line entity, extending IAeccEntity with delete and
 * update calls, naming, point counts, point retrieval and elevation editing. Each call reaches the
 * COM object through its listed DispId; strings cross as BSTRs, and point data goes both ways as
 * VARIANTs.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Autodesk.AECC.Interop.Land
{
	/// <summary>
	/// The GUID and DispIds are those of the COM type, so the GUID and DispIds
	/// must stay unchanged.
	/// </summary>
	[Guid("E932044F-0069-4186-8DF9-3D5372B7DC57")]
	[ComImport]
	public interface IAeccLandFeatureLine : IAeccEntity
	{
		[DispId(1028)]
		void Delete();

		[DispId(1296)]
		void Update();

		[DispId(10000051)]
		string Name
		{
			[DispId(10000051)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[DispId(10000051)]
			[param: In]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}

		[DispId(10000052)]
		string DisplayName
		{
			[DispId(10000052)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}

		[DispId(10061200)]
		int PointsCount
		{
			[DispId(10061200)]
			get;
		}

		[DispId(10061201)]
		int PIPointsCount
		{
			[DispId(10061201)]
			get;
		}

		[DispId(10061209)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetPoints([In] AeccLandFeatureLinePointType pointType = AeccLandFeatureLinePointType.aeccLandFeatureLinePointPI | AeccLandFeatureLinePointType.aeccLandFeatureLinePointElevation);

		[DispId(10061211)]
		void SetPointsElevation([In][MarshalAs(UnmanagedType.Struct)] object varPoints);
	}
}
