' The program run as it joins its parts: Form1 and addrules default instances and real button
' clicks, in a temporary folder that is also the made machine that the WMI stand-in reads.
Partial Public Class ProgramTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh random folder for each test instance, so no test sees another test's files.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' The rule files are named without a folder, so Form1 and these tests read and write them
        ' in the current directory.
        Directory.SetCurrentDirectory(folder)
        ' This points the stub at the made machine in place of "/".
        Environment.SetEnvironmentVariable("WMI_ROOT", folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the default instances makes the next test's Forms.Form1 and Forms.addrules new
        ' ones, so Form1_Load runs again.
        Forms.Form1.Dispose()
        Forms.addrules.Dispose()
        ' This moves out of the folder so that it is not the current directory when it is deleted.
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(folder, True)
    End Sub

    ' Opens the editor with one of Form1's buttons, and once it is shown adds the rules and saves.
    Private Sub Save(ByVal button As Button, ByVal ParamArray rules() As String)
        ' The click opens the editor with ShowDialog, which blocks until the editor closes, so the
        ' rules are typed in from Application.Idle, which the modal loop raises once the editor is
        ' shown.
        Dim fill As EventHandler = Nothing
        fill = Sub()
                   ' The handler removes itself first, so the rules are added only once even
                   ' though Idle fires again.
                   RemoveHandler System.Windows.Forms.Application.Idle, fill
                   For Each rule In rules
                       Forms.addrules.TextBox1.Text = rule
                       Forms.addrules.Button2.PerformClick()
                   Next
                   Forms.addrules.Button1.PerformClick()
               End Sub
        AddHandler System.Windows.Forms.Application.Idle, fill
        ' This returns only after the editor's dialog has ended.
        button.PerformClick()
    End Sub

    Private Shared Function Items(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub AddingIgnoresAnEmptyBox()
        Forms.addrules.Show()
        ' The box is still empty, so this click must add nothing.
        Forms.addrules.Button2.PerformClick()
        Forms.addrules.TextBox1.Text = "a"
        Forms.addrules.Button2.PerformClick()
        Assert.Equal({"a"}, Items(Forms.addrules.ListBox1))
        Assert.Equal("", Forms.addrules.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub RemovingTakesOnlyTheSelectedRule()
        Forms.addrules.Show()
        Forms.addrules.ListBox1.Items.AddRange({"a", "b"})
        ' Nothing is selected yet, so removing must leave both rules.
        Forms.addrules.Button3.PerformClick()
        Assert.Equal({"a", "b"}, Items(Forms.addrules.ListBox1))
        Forms.addrules.ListBox1.SelectedIndex = 0
        Forms.addrules.Button3.PerformClick()
        Assert.Equal({"b"}, Items(Forms.addrules.ListBox1))
    End Sub

    <Fact>
    Public Sub SavingToTheJunkListKeepsTheRulesSavedBefore()
        ' ReadAllLines splits this back to the single rule "a" and drops the CRLF.
        File.WriteAllText("清理垃圾.txt", "a" & vbCrLf)
        Forms.Form1.Show()
        Save(Forms.Form1.Button1, "b", "c")
        Assert.Equal({"a", "b", "c"}, Items(Forms.Form1.ListBox1))
        Assert.Equal({"a", "b", "c"}, File.ReadAllLines("清理垃圾.txt"))
        ' Saving to the junk list must not create the trace file.
        Assert.False(File.Exists("清理痕迹.txt"))
    End Sub

    <Fact>
    Public Sub SavingToTheTraceListTakesOnlyThisEditorsRules()
        Forms.Form1.Show()
        ' The first editor's rule "a" must not reach the trace list, because Form1 disposes the
        ' editor after each dialog.
        Save(Forms.Form1.Button1, "a")
        Save(Forms.Form1.Button2, "d")
        Assert.Equal({"d"}, Items(Forms.Form1.ListBox2))
        Assert.Equal({"d"}, File.ReadAllLines("清理痕迹.txt"))
    End Sub

    <Fact>
    Public Sub LoadingFillsBothListsFromTheirFiles()
        File.WriteAllLines("清理垃圾.txt", {"a", "b"})
        File.WriteAllLines("清理痕迹.txt", {"c"})
        Forms.Form1.Show()
        Assert.Equal({"a", "b"}, Items(Forms.Form1.ListBox1))
        Assert.Equal({"c"}, Items(Forms.Form1.ListBox2))
    End Sub
End Class
