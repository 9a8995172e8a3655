/*
 * A completion action that starts the file at ExePath as a new process, doing nothing when the
 * path is blank or names no existing file.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System;
	using System.Diagnostics;
	using System.IO;

	public class RunFileAsProcess :  Contracts.ICompletionAction
	{
		public RunFileAsProcess()
		{ }

		public RunFileAsProcess(string exePath)
		{
			ExePath = exePath;
		}

		public string ExePath { get; set; }

		public void Run()
		{
			if (!string.IsNullOrWhiteSpace(ExePath) && File.Exists(ExePath))
			{
				try
				{
					var process = new Process();

					var pSInfo  = new ProcessStartInfo(ExePath);
					process.StartInfo = pSInfo;
					process.Start();
				}
				catch (Exception ex)
				{
					// Any failure to start is reported as a general warning instead of reaching
					// the caller.
					Status.Warn(StatusArea.General, ex.Message);
				}
			}
		}
	}
}
