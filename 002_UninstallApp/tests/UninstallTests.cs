using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Xunit;

namespace UninstallApp.Tests
{
	public class UninstallTests
	{
		[Fact]
		public void AsksMsiexecToRemoveTheProduct()
		{
			// Under Mono the program starts /msiexec.exe; point it at the stand-in.
			var root = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
			while (!Directory.Exists(Path.Combine(root.FullName, "stubs")))
				root = root.Parent;
			Process.Start("ln", "-sf \"" + Path.Combine(root.FullName, "stubs", "msiexec", "msiexec.exe") + "\" /msiexec.exe").WaitForExit();

			var log = Path.Combine(Path.GetTempPath(), "msiexec-" + Guid.NewGuid().ToString("N") + ".log");
			var start = new ProcessStartInfo("mono", "UninstallApp.exe") { WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, UseShellExecute = false };
			start.EnvironmentVariables["MSIEXEC_LOG"] = log;
			using (var program = Process.Start(start))
				Assert.True(program.WaitForExit(30000));

			// The program does not wait for msiexec, so the request shows up a little later.
			var request = "";
			for (int i = 0; i < 100 && !request.Contains("\n"); i++, Thread.Sleep(100))
				if (File.Exists(log))
					request = File.ReadAllText(log);
			File.Delete(log);
			Assert.Contains("/x {02F8E947-384A-4854-A216-5B7A38B2A1F2}", request);
		}
	}
}
