' The jobs of ST Tools, driven through its own form in a made-up game folder. The working
' directory and FileTools' arrays belong to the whole process, so the tests stay in one class,
' which xunit runs one test at a time.
Public Class STToolsMainTests
    Implements IDisposable

    Private ReadOnly GameFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(GameFolder, "sav", "pics"))
        Environment.CurrentDirectory = GameFolder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Sends the closed forms' pending window requests, so that no stale "ST Tools" window stays.
        System.Windows.Forms.Application.DoEvents()
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(GameFolder, True)
    End Sub

    ' Writes a file of the game folder, named with / between folders, one line a value.
    Private Sub MakeFile(ByVal Name As String, ByVal ParamArray Lines() As String)
        File.WriteAllLines(Path.Combine(GameFolder, Name), Lines)
    End Sub

    ' Starts the form as a new process would, with FileTools' arrays still empty.
    Private Function OpenForm() As STToolsMain
        FileTools.AllItemsInFile = Nothing
        Dim Form As New STToolsMain
        Form.Show()
        Return Form
    End Function

    Private Function ListedItems(ByVal Form As STToolsMain) As String()
        Return Form.LstSauvegarde.Items.Cast(Of Object).Select(Function(Item) Item.ToString).ToArray
    End Function

    Private Function HistoryLines() As String()
        Return File.ReadAllLines(Path.Combine(GameFolder, "history.sav"))
    End Function

    Private Function FilesLeft() As String()
        Return Directory.GetFiles(GameFolder, "*", SearchOption.AllDirectories).Select(Function(Name) Name.Substring(GameFolder.Length + 1)).OrderBy(Function(Name) Name, StringComparer.Ordinal).ToArray
    End Function

    <Fact>
    Public Sub ListsTheSavesOfHistoryAtStart()
        MakeFile("history.sav", "Farm", "Meadow")
        Using Form = OpenForm()
            Assert.Equal({"Farm", "Meadow"}, ListedItems(Form))
            Assert.True(Form.BtnDelete.Enabled)
        End Using

        ' An empty history.sav lists nothing, and Delete is disabled.
        MakeFile("history.sav")
        Using Form = OpenForm()
            Assert.Empty(ListedItems(Form))
            Assert.False(Form.BtnDelete.Enabled)
        End Using

        ' So does a folder with no history.sav.
        File.Delete(Path.Combine(GameFolder, "history.sav"))
        Using Form = OpenForm()
            Assert.Empty(ListedItems(Form))
            Assert.False(Form.BtnDelete.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DeletesTheCheckedSaveWithItsFilesAndMarkedPictures()
        MakeFile("history.sav", "Farm", "Meadow", "Hill", "Farmland")
        MakeFile("sav/Farm.sav")
        MakeFile("sav/Farm_fie.sav", "a\pics\farm.bmp true", "a\pics\barn.bmp false")
        MakeFile("sav/pics/farm.bmp")
        MakeFile("sav/farm.bmp")
        MakeFile("sav/pics/barn.bmp")
        MakeFile("sav/Meadow.sav")
        MakeFile("sav/Hill.sav")
        MakeFile("sav/Farmland.sav")
        Using Form = OpenForm()
            Form.LstSauvegarde.SetItemChecked(0, True)
            Form.BtnDelete.PerformClick()
            Assert.Equal({"Meadow", "Hill", "Farmland"}, ListedItems(Form))
        End Using
        ' Farmland's files stay, though its name starts with Farm.
        Assert.Equal({"Meadow", "Hill", "Farmland"}, HistoryLines())
        Assert.Equal({"history.sav", "sav/Farmland.sav", "sav/Hill.sav", "sav/Meadow.sav", "sav/pics/barn.bmp"}, FilesLeft())
    End Sub

    <Fact>
    Public Sub DeleteWithNothingCheckedChangesNoFile()
        MakeFile("history.sav", "Farm")
        MakeFile("sav/Farm.sav")
        Using Form = OpenForm()
            Form.BtnDelete.PerformClick()
            Assert.Equal({"Farm"}, ListedItems(Form))
        End Using
        Assert.Equal({"Farm"}, HistoryLines())
        Assert.Equal({"history.sav", "sav/Farm.sav"}, FilesLeft())
    End Sub

    <Fact>
    Public Sub DeletingEverySaveEmptiesHistoryAndDisablesDelete()
        MakeFile("history.sav", "Farm", "Meadow")
        MakeFile("sav/Farm.sav")
        MakeFile("sav/Meadow.sav")
        Using Form = OpenForm()
            Form.LstSauvegarde.SetItemChecked(0, True)
            Form.LstSauvegarde.SetItemChecked(1, True)
            Form.BtnDelete.PerformClick()
            Assert.Empty(ListedItems(Form))
            Assert.False(Form.BtnDelete.Enabled)
        End Using
        Assert.Empty(HistoryLines())
        Assert.Equal({"history.sav"}, FilesLeft())
    End Sub

    ' End stops the whole process, so the built program (not the runner's shadow copy) runs as a
    ' child on the test's display.
    <Fact>
    Public Sub EscQuits()
        MakeFile("history.sav", "Farm")
        Dim Program = Process.Start(New ProcessStartInfo("mono", """" & New Uri(GetType(STToolsMain).Assembly.CodeBase).LocalPath & """") With {.WorkingDirectory = GameFolder, .UseShellExecute = False})
        Try
            Dim Search = Process.Start(New ProcessStartInfo("xdotool", "search --sync --name ""ST Tools""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            If Not Search.WaitForExit(30000) Then Search.Kill()
            Dim WindowId = Search.StandardOutput.ReadLine
            Assert.False(Program.HasExited)
            Process.Start("xdotool", "windowfocus " & WindowId & " key Escape").WaitForExit()
            Assert.True(Program.WaitForExit(20000))
            Assert.Equal(0, Program.ExitCode)
        Finally
            If Not Program.HasExited Then Program.Kill()
        End Try
    End Sub

End Class
