/*
 * A completion action that passes ProcessText straight to Process.Start, doing nothing when it is
 * blank.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class RunProcess : Contracts.ICompletionAction
	{
		public RunProcess()
		{
		}

		public RunProcess(string processText)
		{
			ProcessText = processText;
		}

		public string ProcessText { get; set; }

		public void Run()
		{
			if (!string.IsNullOrWhiteSpace(ProcessText)) System.Diagnostics.Process.Start(ProcessText);
		}
	}
}
