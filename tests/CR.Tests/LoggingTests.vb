Imports CR.Logging

Public Class LoggingTests
    ''' <summary>
    ''' Points the file logger at a per-test folder with the fixed file name stem TestLog, and lets
    ''' the test turn debug logging on and off through the public Debug field.
    ''' </summary>
    Private Class DirLogger
        Inherits FileLogger
        Public Dir As String
        Public Debug As Boolean
        Public Overrides ReadOnly Property Directorypath As String
            Get
                Return Dir
            End Get
        End Property
        Public Overrides ReadOnly Property GetfileNameNoex As String
            Get
                Return "TestLog"
            End Get
        End Property
        Public Overrides ReadOnly Property ShouldLogDebug As Boolean
            Get
                Return Debug
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An empty LoggingClass subclass, so the test drives the LogAlways, LogInDebug and
    ''' LogException helpers through its Logger property.
    ''' </summary>
    Private Class Worker
        Inherits LoggingClass
    End Class

    <Fact>
    Public Sub LoggerWritesItsLinesToTheDaysFile()
        Dim lg As New DirLogger With {.Dir = Path.Combine(Path.GetTempPath(), "crlog" & Guid.NewGuid().ToString("N"), "AML")}
        Dim w As New Worker With {.Logger = lg}
        w.LogAlways("first line")
        ' Debug is still False at this point, so this line must not reach the file; moving the
        ' Debug assignment above this call would break the DoesNotContain check.
        w.LogInDebug("hidden debug line")
        lg.Debug = True
        w.LogInDebug("shown debug line")
        w.LogException("failed", New InvalidOperationException("boom"))

        ' GetChangingFileName with the current time gives the path of that day's file, which holds
        ' all four calls above.
        Dim text = File.ReadAllText(lg.GetChangingFileName(Now, ""))
        Assert.Contains("first line", text)
        Assert.DoesNotContain("hidden debug line", text)
        Assert.Contains("shown debug line", text)
        Assert.Contains("boom", text)
    End Sub

    <Fact>
    Public Sub WindowsSubfolderBecomesARealFolder()
        Dim root = Path.Combine(Path.GetTempPath(), "crlog" & Guid.NewGuid().ToString("N"))
        ' The subfolder is joined with a literal backslash rather than Path.Combine; the test
        ' expects the logger to create PSAlert as a real folder holding TestLog_yyyyMMdd.txt.
        Dim lg As New DirLogger With {.Dir = root & "\PSAlert"}
        lg.LogAlways("x")
        Assert.True(File.Exists(Path.Combine(root, "PSAlert", "TestLog_" & Now.ToString("yyyyMMdd") & ".txt")))
    End Sub
End Class
