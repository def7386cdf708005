namespace My.Resources
{
	[global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), global::System.Diagnostics.DebuggerNonUserCodeAttribute(), global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    internal sealed class Resources
	{

		private static global::System.Resources.ResourceManager resourceMan;

		private static global::System.Globalization.CultureInfo resourceCulture;

		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
		{
			get
			{
				if (object.ReferenceEquals(resourceMan, null))
				{
					global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Resources", typeof(Resources).Assembly);
					resourceMan = temp;
				}
				return resourceMan;
			}
		}

		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
		{
			get
			{
				return resourceCulture;
			}
			set
			{
				resourceCulture = value;
			}
		}

		internal static System.Drawing.Bitmap _6_06_2012_12_36_10_PM
		{
			get
			{
				object obj = ResourceManager.GetObject("6-06-2012 12-36-10 PM", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap _9_01_2013_10_11_15_AM
		{
			get
			{
				object obj = ResourceManager.GetObject("9-01-2013 10-11-15 AM", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap _Erase
		{
			get
			{
				object obj = ResourceManager.GetObject("Erase", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap _Exit
		{
			get
			{
				object obj = ResourceManager.GetObject("Exit", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Add
		{
			get
			{
				object obj = ResourceManager.GetObject("Add", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Apply
		{
			get
			{
				object obj = ResourceManager.GetObject("Apply", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap arrows
		{
			get
			{
				object obj = ResourceManager.GetObject("arrows", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap BayVolumes
		{
			get
			{
				object obj = ResourceManager.GetObject("BayVolumes", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Calculator
		{
			get
			{
				object obj = ResourceManager.GetObject("Calculator", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Create
		{
			get
			{
				object obj = ResourceManager.GetObject("Create", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Down
		{
			get
			{
				object obj = ResourceManager.GetObject("Down", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Equipment
		{
			get
			{
				object obj = ResourceManager.GetObject("Equipment", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Folder
		{
			get
			{
				object obj = ResourceManager.GetObject("Folder", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap icon_picker
		{
			get
			{
				object obj = ResourceManager.GetObject("icon-picker", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Left_right
		{
			get
			{
				object obj = ResourceManager.GetObject("Left-right", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Magic_wand
		{
			get
			{
				object obj = ResourceManager.GetObject("Magic wand", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Modify
		{
			get
			{
				object obj = ResourceManager.GetObject("Modify", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap OffsetParcels
		{
			get
			{
				object obj = ResourceManager.GetObject("OffsetParcels", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Pick
		{
			get
			{
				object obj = ResourceManager.GetObject("Pick", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap RegradeBay
		{
			get
			{
				object obj = ResourceManager.GetObject("RegradeBay", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Repair
		{
			get
			{
				object obj = ResourceManager.GetObject("Repair", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Report
		{
			get
			{
				object obj = ResourceManager.GetObject("Report", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Save
		{
			get
			{
				object obj = ResourceManager.GetObject("Save", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Site_Leveller
		{
			get
			{
				object obj = ResourceManager.GetObject("Site_Leveller", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Top
		{
			get
			{
				object obj = ResourceManager.GetObject("Top", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Up
		{
			get
			{
				object obj = ResourceManager.GetObject("Up", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}

		internal static System.Drawing.Bitmap Zoom
		{
			get
			{
				object obj = ResourceManager.GetObject("Zoom", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
	}
}
