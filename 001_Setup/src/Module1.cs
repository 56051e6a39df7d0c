/*
 * Runs a 32-bit or 64-bit setup executable depending on which marker file exists under
 * C:\System.sav\Flags, or exits if neither exists. The chosen setup runs hidden through cmd and is
 * awaited, then a pause precedes a completion message.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Threading;

namespace Setup
{
  [StandardModule]
  internal sealed class Module1
  {
    [STAThread]
    public static void Main()
    {
      string setupX86 = "setupX86.exe /s /v\"\"/qn\"\"";
      string setupX64 = "setupX64.exe /s /v\"\"/qn\"\"";
      object shell = Interaction.CreateObject("WScript.Shell", "");
      // The x86 flag is checked first, so it wins if both flags exist.
      if (Microsoft.VisualBasic.FileIO.FileSystem.FileExists("C:\\System.sav\\Flags\\W832.FLG"))
      {
        Interaction.Shell("cmd /c " + setupX86, AppWinStyle.Hide, true, -1);
        // The three sleeps add up to 11.5 seconds (5000 + 5000 + 1500 ms).
        Thread.Sleep(5000);
        Thread.Sleep(5000);
        Thread.Sleep(1500);
        Interaction.MsgBox("Installation Completed!", MsgBoxStyle.OkOnly, null);
      }
      else
      {
        // With neither flag present, nothing runs and no message appears.
        if (!Microsoft.VisualBasic.FileIO.FileSystem.FileExists("C:\\System.sav\\Flags\\W864.FLG"))
          return;
        // Shell is called with Wait = true, so the message below comes only after setup ends.
        Interaction.Shell("cmd /c " + setupX64, AppWinStyle.Hide, true, -1);
        Thread.Sleep(5000);
        Thread.Sleep(5000);
        Thread.Sleep(1500);
        Interaction.MsgBox("Installation Completed!", MsgBoxStyle.OkOnly, null);
      }
    }
  }
}
