/*
 * Holds library-wide constants: the assembly version written with dots and with underscores, and a
 * fixed trial expiry date.
 */
using System;

namespace JalveVex.Web.UI.WebControls.FlyTreeView
{
	/// <summary>
	/// Summary description for Global.
	/// </summary>
	internal class Global
	{

		public Global()
		{
		}
		public const string ASSEMBLY_VERSION = "3.6.0.0";
		public const string ASSEMBLY_VERSION_STR = "3_6_0_0";
		public static readonly DateTime TRIAL_EXPIRE_DATE = new DateTime(2006, 4, 1);
	}
}
