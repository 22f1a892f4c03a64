Imports System.IO

Public Class HelpTests
    Inherits ProgramTest

    <Fact>
    Public Sub HelpOpensTheManualBesideTheProgramThroughTheShell()
        Dim Report As String = Path.Combine(Folder, "shell.log")
        ' SHELL_STANDIN_LOG names the file whose text is compared below; deleting it first means
        ' only the report from this click can match.
        File.Delete(Report)
        Environment.SetEnvironmentVariable("SHELL_STANDIN_LOG", Report)
        StartMain()
        Run(Sub() Form.ButtonHelp.PerformClick())
        Assert.Equal($"ShellExecute Open ""{Folder}/PMS7003 display.pdf"": opened", File.ReadAllText(Report).Trim())
    End Sub
End Class
