''' <summary>
''' Runs the CustomIni executable under mono in a fresh temporary working directory, after creating
''' a Beats flag file, Beats source inis and existing Category.ini targets at paths built with
''' Path.Combine. Each case then requires exit code 0 and checks what each target contains.
''' </summary>
Public Class CustomIniTests
    Const Center64 = "C:\Program Files\Hewlett-Packard\HP Utility Center\"
    Const Center32 = "C:\Program Files (x86)\Hewlett-Packard\HP Utility Center\"

    ''' <summary>
    ''' With the flag set, only the 64-bit target is replaced when it exists, otherwise the 32-bit
    ''' one; without the flag, both stay "old".
    ''' </summary>
    <Theory>
    <InlineData(True, "old", "Beats 64", "old")>
    <InlineData(True, Nothing, Nothing, "Beats 32")>
    <InlineData(False, "old", "old", "old")>
    Public Sub ReplacesOneCategoryIniFromBeatsWhenFlagged(flag As Boolean, before64 As String, expected64 As String, expected32 As String)
        Dim dir = Directory.CreateTempSubdirectory().FullName
        Dim InDir = Function(name As String) Path.Combine(dir, name)
        If flag Then File.WriteAllText(InDir("C:\HP\Data\BeatsEnable.txt"), "")
        File.WriteAllText(InDir(Center64 & "Beats\Category.ini"), "Beats 64")
        File.WriteAllText(InDir(Center32 & "Beats\Category.ini"), "Beats 32")
        Dim target64 = InDir(Center64 & "Category.ini"), target32 = InDir(Center32 & "Category.ini")
        ' Nothing leaves the 64-bit target absent.
        If before64 IsNot Nothing Then File.WriteAllText(target64, before64)
        File.WriteAllText(target32, "old")
        Dim exe = Path.Combine(AppContext.BaseDirectory, "../../../../src/bin/Debug/net48/CustomIni.exe")
        Using customIni = Process.Start(New ProcessStartInfo("mono", Path.GetFullPath(exe)) With {.WorkingDirectory = dir})
            customIni.WaitForExit()
            Assert.Equal(0, customIni.ExitCode)
        End Using
        ' A missing file reads as Nothing, matching the expected Nothing.
        Assert.Equal(expected64, If(File.Exists(target64), File.ReadAllText(target64), Nothing))
        Assert.Equal(expected32, File.ReadAllText(target32))
    End Sub
End Class
