// Stand-in for ePAPUsers.exe, the tool that adds or updates a local Windows account
// (/q /add|/update "account" "password" "full name" "0|1"; Common.UI's CommonUIUtil.AddWindowsAccount).
// There are no Windows accounts here: it ends with exit code 1, which the caller reports as
// "not registered" / "not changed".
using System;

static class Program
{
    static int Main(string[] args)
    {
        Console.Error.WriteLine("ePAPUsers stand-in: Windows accounts are not available on this machine.");
        return 1;
    }
}
