/*
 * Marks a class, at most once, with the IntelliSense namespace string passed to the constructor,
 * which ControlSpecifficNamespace returns.
 */
using System;

namespace Telerik.WebControls.Ide.IntelliSense.RadMenu
{

	#region RadControlAutoIntelliSenseAttribute
	
	[AttributeUsage(AttributeTargets.Class, AllowMultiple=false)]
	internal class RadControlAutoIntelliSenseAttribute: Attribute
	{
		string _ControlSpecifficNamespace = string.Empty;
		public RadControlAutoIntelliSenseAttribute(string intellisenseNamespace)
		{
			_ControlSpecifficNamespace = intellisenseNamespace;
		}
		public string ControlSpecifficNamespace
		{
			get
			{
				return _ControlSpecifficNamespace;
			}
		}
	}
	#endregion
}
