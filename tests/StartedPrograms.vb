' Shared by the form tests: the programs that the code under test starts, noted instead of run.
Public Module StartedPrograms
    ' Runs Body with a program of this name first on PATH that notes the arguments of each start;
    ' returns them once a start is noted.
    Public Function Started(Program As String, Body As Action) As Collections.Generic.List(Of String)
        Dim Bin As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim Noted As String = Path.Combine(Bin, "noted")
        File.WriteAllText(Path.Combine(Bin, Program), "#!/bin/sh" & vbLf & "printf '%s\n' ""$*"" >> " & Noted & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Bin, Program)).WaitForExit()
        Dim Searched As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & Searched)
        Try
            Body()
            For Wait As Integer = 1 To 100
                If File.Exists(Noted) AndAlso File.ReadAllLines(Noted).Length > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Return New Collections.Generic.List(Of String)(File.ReadAllLines(Noted))
        Finally
            Environment.SetEnvironmentVariable("PATH", Searched)
            Directory.Delete(Bin, True)
        End Try
    End Function
End Module
