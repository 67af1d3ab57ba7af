using System;

namespace JalveVex.Web.UI.WebControls.FlyTreeView
{
	/// <summary>
	/// A yes/no setting of a node that may be left to the default.
	/// </summary>
	public enum NBool
	{
		NotSet,
		True,
		False
	}
}
