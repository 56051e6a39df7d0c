// Stand-in for Windows' WScript.Shell COM object: Setup creates it and calls no member of it.
using System.Runtime.InteropServices;

namespace WScript
{
  [ProgId("WScript.Shell")]
  public class Shell
  {
  }
}
