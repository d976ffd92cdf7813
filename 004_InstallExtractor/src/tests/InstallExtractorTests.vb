Imports NUnit.Framework

<TestFixture()> Public Class InstallExtractorTests
    ''' <summary>
    ''' Runs the program as its user does, from the folder that holds PropertyRental\data, on an
    ''' installer whose last bytes carry the title after the last RJDRJD marker.
    ''' </summary>
    <Test()> Public Sub TitleFromInstallerReachesCommonData()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "PropertyRental/data"))
        IO.File.WriteAllBytes(IO.Path.Combine(folder, "setup.exe"), Text.Encoding.ASCII.GetBytes("MZ" & New String("x"c, 2000) & "RJDRJDOldRJDRJDMillerHomes"))
        Dim start As New ProcessStartInfo("mono", """" & GetType(MainForm).Assembly.Location & """ setup.exe")
        start.WorkingDirectory = folder
        start.UseShellExecute = False
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(start).WaitForExit(60000)
        Dim written As String = IO.File.ReadAllText(IO.Path.Combine(folder, "PropertyRental/data/COMMON.data"))
        StringAssert.Contains("<TITLE>MillerHomes</TITLE>", written)
    End Sub
End Class
