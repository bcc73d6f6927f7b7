/*
 * Launches the Windows Installer from the system folder to uninstall one MSI product by its
 * product code.
 */
namespace UninstallApp
{
    using System;
    using System.Diagnostics;

    public static class Program
    {
        public static void Main()
        {
            var msiexec = Environment.GetFolderPath(Environment.SpecialFolder.System) + @"\msiexec.exe";
            var psi = new ProcessStartInfo
            {
                FileName = msiexec,
                Arguments = " /x " + "{02F8E947-384A-4854-A216-5B7A38B2A1F2}"
            };
            
            // Main neither waits for msiexec nor reads its exit code.
            new Process{ StartInfo = psi }.Start();
        }
    }
}
