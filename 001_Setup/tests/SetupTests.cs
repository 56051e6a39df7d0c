/*
 * Runs the built Setup.exe under mono in a fresh temporary directory, optionally seeded with a
 * flag file, then checks its exit code, any dialog it shows and what it leaves in that directory.
 */
using System.Diagnostics;
using Xunit;

public class SetupTests
{
  static Process Start(string flag, string dir)
  {
    // On Unix the drive letter and backslashes are ordinary characters, so the flag becomes one
    // file directly inside dir under that whole name.
    if (flag != null) File.Create(Path.Combine(dir, @"C:\System.sav\Flags\" + flag)).Dispose();
    var top = Path.Combine(AppContext.BaseDirectory, "../../../../../");
    var info = new ProcessStartInfo("mono", Path.GetFullPath(top + "001_Setup/src/bin/Debug/net48/Setup.exe")) { WorkingDirectory = dir };
    // Putting stubs first lets its programs shadow real ones of the same name.
    info.Environment["PATH"] = Path.GetFullPath(top + "stubs") + ":" + info.Environment["PATH"];
    return Process.Start(info);
  }

  [Theory]
  [InlineData("W832.FLG", "setupX86.exe")]
  [InlineData("W864.FLG", "setupX64.exe")]
  public void RunsTheFlaggedInstallerThenReportsCompletion(string flag, string installer)
  {
    var dir = Directory.CreateTempSubdirectory().FullName;
    using var setup = Start(flag, dir);
    // This exits nonzero if no window titled exactly Setup appears within 60 seconds.
    using var answer = Process.Start("timeout", "60 xdotool search --sync --name ^Setup$ windowfocus --sync key Return");
    answer.WaitForExit();
    Assert.Equal(0, answer.ExitCode);
    Assert.True(setup.WaitForExit(10000));
    Assert.Equal(0, setup.ExitCode);
    Assert.Equal(installer + " /s /v/qn\n", File.ReadAllText(Path.Combine(dir, "setup.log")));
  }

  [Fact]
  public void DoesNothingWithoutAFlag()
  {
    var dir = Directory.CreateTempSubdirectory().FullName;
    using var setup = Start(null, dir);
    Assert.True(setup.WaitForExit(5000));
    Assert.Equal(0, setup.ExitCode);
    Assert.Empty(Directory.GetFiles(dir));
  }
}
