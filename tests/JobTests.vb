' Each test starts the built LinesToSpline.exe under mono against the Solid Edge stand-in, answers
' its message box with xdotool (on an X display) and reads what the stand-in printed.
Public Class JobTests

    ' Session lines are given with "|" between them; Nothing means Solid Edge is not running.
    Private Function Run(ByVal Session As String, ByVal Keys As String) As String
        Dim sFile As String = IO.Path.GetTempFileName()
        If Session Is Nothing Then IO.File.Delete(sFile) Else IO.File.WriteAllText(sFile, Session.Replace("|", vbLf))
        Dim oInfo As New ProcessStartInfo("mono", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LinesToSpline.exe")) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        oInfo.EnvironmentVariables("SOLIDEDGE_STANDIN") = sFile
        Using oMacro As Process = Process.Start(oInfo)
            Dim sOut = oMacro.StandardOutput.ReadToEndAsync()
            Using oKeys As Process = Process.Start("xdotool", "search --sync --name ""Lines To Spline"" windowfocus --sync key " & Keys)
                Assert.True(oKeys.WaitForExit(60000), "no message box")
            End Using
            Assert.True(oMacro.WaitForExit(60000), "still running after the message box")
            IO.File.Delete(sFile)
            Return sOut.Result.Replace(Environment.NewLine, "|")
        End Using
    End Function

    <Fact>
    Public Sub DraftDrawsSplineThenYesDeletesTheLines()
        Assert.Equal("BSplineCurve2d order 4 points 0 0 10 0 20 5 30 0|Deleted Line 0 0 10 0|Deleted Line 10 0 20 5|Deleted Line 20 5 30 0|",
                     Run("Draft|Line 0 0 10 0|Line 10 0 20 5|Line 20 5 30 0", "Return"))
    End Sub

    <Fact>
    Public Sub PartSketchDrawsSplineThenNoKeepsTheLines()
        Assert.Equal("BSplineCurve2d order 4 points 0 0 1 1 2 0 3 3 4 0|",
                     Run("Part LayoutInPart|Line 0 0 1 1|Line 1 1 2 0|Line 2 0 3 3|Line 3 3 4 0", "Tab Return"))
    End Sub

    <Fact>
    Public Sub ChecksShowTheirMessageAndDrawNothing()
        Dim sLines As String = "|Line 0 0 1 1|Line 1 1 2 0|Line 2 0 3 3"
        For Each sSession As String In {Nothing, "", "Part Part" & sLines, "Assembly" & sLines, "Draft|Line 0 0 1 1|Line 1 1 2 0", "Draft" & sLines & "|Circle"}
            Assert.Equal("", Run(sSession, "Return"))
        Next
    End Sub

End Class
