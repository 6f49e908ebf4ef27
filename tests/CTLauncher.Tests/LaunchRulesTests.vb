' The rules the launcher's jobs rest on: the command line, finding the program's folder and
' reading settings.json.
Public Class LaunchRulesTests

    <Fact>
    Public Sub ParseArgs_accepts_the_launch_forms_and_passes_words_after_dashes()
        Dim usage = ""
        ' No arguments at all is allowed: Main then starts the back office.
        Dim o = Program.ParseArgs({}, "D", usage)
        ' With no arguments there is no usage error and no app key, and the data folder falls back
        ' to the default passed in, here D.
        Assert.Equal("", usage)
        Assert.Equal("", o.AppKey)
        Assert.Equal("D", o.DataFolder)

        ' Switch names and the app value are matched without regard to case; every word after --
        ' goes to the program unparsed.
        o = Program.ParseArgs({"--APP", "BackOffice", "--check", "--data-folder", "X", "--", "a b", "c"}, "D", usage)
        Assert.Equal("", usage)
        Assert.True(o.CheckOnly)
        Assert.Equal("X", o.DataFolder)
        ' Words after -- are joined with spaces, and a word holding a space is quoted: a b and c
        ' become "a b" c.
        Assert.Equal("""a b"" c", o.ProgramArgs)
    End Sub

    <Theory>
    <InlineData("--check", "--app backoffice is required")>
    <InlineData("--app client", "--app must be backoffice")>
    <InlineData("--app backoffice --test-registry a\b", "--test-registry needs a name")>
    <InlineData("--app backoffice --watch-seconds five", "--watch-seconds needs a number")>
    <InlineData("--app backoffice -- --check", "the launcher switch '--check' comes after '--'")>
    <InlineData("--app backoffice --bogus --data-folder", "--data-folder needs a folder")>
    Public Sub ParseArgs_reports_bad_usage(line As String, expected As String)
        Dim usage = ""
        ' Splitting on single spaces turns each InlineData line into an argument array; only the
        ' start of the usage text is checked.
        Dim o = Program.ParseArgs(line.Split(" "c), "D", usage)
        Assert.StartsWith(expected, usage)
    End Sub

    <Fact>
    Public Sub ProgramFolder_Find_prefers_a_folder_holding_the_exe()
        Dim root = Path.Combine(Path.GetTempPath(), "ctl-pf-" & Guid.NewGuid().ToString("N"))
        Try
            Dim configured = Path.Combine(root, "Custom")
            Directory.CreateDirectory(configured)
            Directory.CreateDirectory(Path.Combine(root, "SelteTo Client"))
            Directory.CreateDirectory(Path.Combine(root, "SelteTo"))
            File.WriteAllText(Path.Combine(root, "SelteTo", "SelteTo.exe"), "")

            ' The configured folder exists but holds no exe, so Find goes on to other folders and
            ' returns the one holding the exe; Checked lists the folders tried, four for this
            ' layout.
            Dim hit = ProgramFolder.Find(configured, "SelteTo.exe")
            Assert.Equal(Path.Combine(root, "SelteTo"), hit.Folder)
            Assert.True(hit.HasExe)
            Assert.Equal(4, hit.Checked.Count)

            ' With an empty configured folder and a third argument naming a folder that does not
            ' exist, nothing is found, Folder is empty and Checked holds three folders.
            Dim none = ProgramFolder.Find("", "SelteTo.exe", Path.Combine(root, "nowhere"))
            Assert.Equal("", none.Folder)
            Assert.Equal(3, none.Checked.Count)
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub LauncherSettings_Load_falls_back_to_defaults()
        Dim folder = Path.Combine(Path.GetTempPath(), "ctl-set-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Try
            ' A missing settings.json is not a problem: LoadProblem stays empty and no apps are
            ' defined.
            Dim missing = LauncherSettings.Load(folder)
            Assert.Equal("", missing.LoadProblem)
            Assert.Empty(missing.Apps)

            ' Truncated JSON sets LoadProblem and leaves the defaults in place, with no apps and
            ' HTTP off.
            File.WriteAllText(Path.Combine(folder, "settings.json"), "{""apps"": {""backoffice"": ")
            Dim broken = LauncherSettings.Load(folder)
            Assert.NotEqual("", broken.LoadProblem)
            Assert.Empty(broken.Apps)
            Assert.False(broken.HttpEnabled)

            ' The BackOffice entry is read back under the key backoffice, and enabled given as the
            ' string "true" leaves HttpEnabled False.
            File.WriteAllText(Path.Combine(folder, "settings.json"),
                "{""apps"": {""BackOffice"": {""folder"": ""F"", ""exe"": ""X.exe""}}, ""http"": {""enabled"": ""true""}}")
            Dim good = LauncherSettings.Load(folder)
            Assert.Equal("F", good.Apps("backoffice").Folder)
            Assert.False(good.HttpEnabled)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
