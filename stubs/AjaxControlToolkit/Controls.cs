// Stand-in for the two AjaxControlToolkit controls the pages declare (the package is not served
// by NuGet): ToolkitScriptManager is a plain ScriptManager, AnimationExtender keeps the
// TargetControlID the markup gives it and renders nothing.
using System.Web.UI;

namespace AjaxControlToolkit
{
	public class ToolkitScriptManager : ScriptManager
	{
	}

	public class AnimationExtender : Control
	{
		public string TargetControlID { get; set; }

		protected override void Render(HtmlTextWriter writer)
		{
		}
	}
}
