/*
 * Prints the current working directory, then each command-line argument with a right-aligned
 * number counting from 1, then waits for the user to press return.
 */
using System;
using Microsoft.VisualBasic;

namespace ConsoleApplication1 {

    internal static class ShowArgs {

        [STAThread]
        public static void Main() {
            int count = 0;

            Console.WriteLine("Current working directory:");
            Console.WriteLine(My.MyProject.Computer.FileSystem.CurrentDirectory);
            Console.WriteLine("Command line arguments:");
            foreach (string arg in My.MyProject.Application.CommandLineArgs) {
                count++;
                // Pads the counter and keeps its last five characters, so 3 becomes "    3"; a
                // count above 99999 would lose leading digits.
                Console.WriteLine(Strings.Right("     " + count.ToString(), 5) + ". " + arg);
            }
            Console.WriteLine();
            Console.Write("press return to continue");
            Console.In.ReadLine();
        }
    }
}
