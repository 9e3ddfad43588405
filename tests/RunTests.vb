Imports KinGUIIControls
Imports KinGUIIResultViewer
Imports KinGUIIv21

Public Class RunTests

    Private Shared Function kgo(ByVal folder As String, ByVal script As String) As String()
        Return File.ReadAllLines(Path.Combine(folder, script & ".kgo"))
    End Function

    <Fact>
    Public Sub Run_FitsEveryScriptThroughRscript()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim folder = RunScripts(main)
                   Dim report = kgo(folder, "Trial1 LM SFO  Parent")
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM SFO  Parent.kgg")))
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM SFO  Parent.log")))
                   Dim dt50 = report.SkipWhile(Function(l) l <> "Estimated disappearance times:").First(Function(l) l.StartsWith("Parent "))
                   Assert.InRange(Double.Parse(dt50.Split(" "c)(1), Globalization.CultureInfo.InvariantCulture), 9.0, 11.0)
               End Sub)
    End Sub

End Class
