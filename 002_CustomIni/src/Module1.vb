''' <summary>
''' When a marker file exists, replaces the installed Category.ini with the one from the Beats
''' subfolder, using the 64-bit Program Files install if present and the 32-bit one otherwise.
''' </summary>
Module Module1

    Sub Main()
        Dim BeatsEn As String = "C:\HP\Data\BeatsEnable.txt"
        Dim CategoryIni32 As String = "C:\Program Files (x86)\Hewlett-Packard\HP Utility Center\Category.ini"
        Dim CategoryIni64 As String = "C:\Program Files\Hewlett-Packard\HP Utility Center\Category.ini"
        Dim Cat64 As New System.IO.FileInfo("C:\Program Files\Hewlett-Packard\HP Utility Center\Beats\Category.ini")
        Dim Cat32 As New System.IO.FileInfo("C:\Program Files (x86)\Hewlett-Packard\HP Utility Center\Beats\Category.ini")

        ' Without the marker file, neither Category.ini is touched.
        If FileIO.FileSystem.FileExists(BeatsEn) Then
            If FileIO.FileSystem.FileExists(CategoryIni64) Then
                ' True allows overwriting the existing target; if both installs exist, only the
                ' 64-bit one is updated.
                Cat64.CopyTo(CategoryIni64, True)
            ElseIf FileIO.FileSystem.FileExists(CategoryIni32) Then
                Cat32.CopyTo(CategoryIni32, True)
            End If
        End If
    End Sub

End Module
