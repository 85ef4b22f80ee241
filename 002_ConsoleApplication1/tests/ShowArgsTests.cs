/*
 * Runs the built console program in a fresh temporary folder with three arguments, one quoted, and
 * checks that it prints that folder and each argument numbered, then prompts for return.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

public class ShowArgsTests {
    [Fact]
    public void PrintsItsWorkingFolderAndNumberedArguments() {
        string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
        string exe = Path.Combine(Path.GetDirectoryName(typeof(ShowArgsTests).Assembly.Location), "ConsoleApplication1.exe");
        var start = new ProcessStartInfo(exe, "one \"two words\" 3") {
            WorkingDirectory = folder, UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true
        };
        using (Process p = Process.Start(start)) {
            // Supplies the return keypress the program prompts for, so it can exit and ReadToEnd
            // can finish.
            p.StandardInput.WriteLine();
            string output = p.StandardOutput.ReadToEnd();
            p.WaitForExit();
            string nl = Environment.NewLine;
            // The quoted "two words" arrives as one argument.
            Assert.Equal("Current working directory:" + nl + folder + nl + "Command line arguments:" + nl
                + "    1. one" + nl + "    2. two words" + nl + "    3. 3" + nl + nl + "press return to continue", output);
        }
        Directory.Delete(folder);
    }
}
