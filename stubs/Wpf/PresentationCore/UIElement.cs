// Stand-in for WPF's PresentationCore (System.Windows.UIElement) in the Mono run folder only:
// WPF does not run under Mono. The wizard is built against the real assembly; this empty type
// lets its calls bind when it runs.
using System.Reflection;

[assembly: AssemblyVersion("4.0.0.0")]

namespace System.Windows
{
	/// <summary>
	/// Empty base of anything the chapter panel's host may hold.
	/// </summary>
	public class UIElement
	{
	}
}
