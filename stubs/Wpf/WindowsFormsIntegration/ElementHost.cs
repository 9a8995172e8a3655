// Stand-in for WPF's WindowsFormsIntegration (System.Windows.Forms.Integration.ElementHost) in the
// Mono run folder only: WPF does not run under Mono. The wizard is built against the real
// assembly; this plain WinForms control keeps its place in the form and holds the child it is given.
using System.Reflection;

[assembly: AssemblyVersion("4.0.0.0")]

namespace System.Windows.Forms.Integration
{
	/// <summary>
	/// An empty WinForms control that keeps the WPF element set as its child without drawing it.
	/// </summary>
	public class ElementHost : Control
	{
		public System.Windows.UIElement Child { get; set; }
	}
}
