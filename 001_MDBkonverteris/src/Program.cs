/*
 * Stores the arguments statically and, given two or more, upper-cases the second into a static
 * field and calls ConvertToExcel on a new instance; otherwise exits with code 0.
 */
using System;
using System.Linq;
using System.Runtime.InteropServices;

public partial class Program
{
    private static string company;
    private Type accessType;
    private dynamic accessApp;
    private static string[] par;

    [DllImport("user32.dll", EntryPoint = "GetWindowThreadProcessId", SetLastError = true)]
    internal static extern uint GetWindowThreadProcessId(IntPtr hWnd, out int lpdwProcessId);

    private static void Main(string[] args)
    {
        // Any exception is swallowed, so the process ends without reporting it.
        try
        {
            par = args;
            // Index 1 is read next, so at least two arguments are required.
            if (par.Count() > 1)
            {
                Program p = new Program();
                company = par[1].ToUpper();
                p.ConvertToExcel();
            }
            else
            {
                Environment.Exit(0);
            }
        }
        catch
        {
        }
    }
}
