/*
 * Runs four StringExtensions helpers on each command-line argument and prints one line per
 * argument with their results.
 */
using System;

namespace QUAROTRO.Example
{
    // Prints a few of QUAROTRO's StringExtensions results for each argument.
    internal static class Program
    {
        private static void Main(string[] args)
        {
            foreach (string arg in args)
            {
                // isTimeFormat takes its string by ref, so it gets this copy and the printed arg
                // cannot be changed through it.
                string text = arg;
                Console.WriteLine("{0}: RightIn={1} ToInteger={2} isTimeFormat={3} countDBCS={4}",
                                  arg, StringExtensions.RightIn(arg), StringExtensions.ToInteger(arg),
                                  StringExtensions.isTimeFormat(ref text), StringExtensions.countDBCS(arg));
            }
        }
    }
}
