' Reads launcher settings from settings.json in a data folder into a plain object holding per-app
' entries and HTTP options. Load never throws: a missing or blank file gives defaults, while a
' non-object root or any exception returns whatever was parsed so far and records the reason in
' LoadProblem.
Imports System.IO
Imports System.Web.Script.Serialization

Public Class LauncherSettings

    Public Const DefaultDataFolder As String = "PRIROBEX\SelteToLauncher"

    Public Class AppEntry
        Public Component As String = ""
        Public Folder As String = ""
        Public Exe As String = ""
    End Class

    ''' <summary>
    ''' Keyed by the JSON property names under "apps", compared ignoring case, so a later name that
    ''' differs only in case replaces an earlier one.
    ''' </summary>
    Public Apps As New Dictionary(Of String, AppEntry)(StringComparer.OrdinalIgnoreCase)

    Public HttpEnabled As Boolean
    Public HttpBaseUrl As String = ""
    Public LoadProblem As String = ""

    Public Shared Function DefaultDataPath() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), DefaultDataFolder)
    End Function

    Public Shared Function Load(dataFolder As String) As LauncherSettings
        Dim s As New LauncherSettings()
        Try
            Dim p As String = Path.Combine(dataFolder, "settings.json")
            If Not File.Exists(p) Then Return s
            Dim text As String = File.ReadAllText(p)
            If text.Trim() = "" Then Return s
            ' JavaScriptSerializer turns JSON objects into Dictionary(Of String, Object), so
            ' TryCast yields Nothing when the root is an array, string or number.
            Dim root = TryCast(New JavaScriptSerializer().DeserializeObject(text), Dictionary(Of String, Object))
            If root Is Nothing Then
                s.LoadProblem = "settings.json is not a JSON object"
                Return s
            End If
            Dim apps = TryCast(Value(root, "apps"), Dictionary(Of String, Object))
            If apps IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, Object) In apps
                    ' App values that are not JSON objects are skipped without setting
                    ' LoadProblem.
                    Dim e = TryCast(kv.Value, Dictionary(Of String, Object))
                    If e IsNot Nothing Then
                        s.Apps(kv.Key) = New AppEntry() With {
                            .Component = Str(Value(e, "component")),
                            .Folder = Str(Value(e, "folder")),
                            .Exe = Str(Value(e, "exe"))}
                    End If
                Next
            End If
            Dim h = TryCast(Value(root, "http"), Dictionary(Of String, Object))
            If h IsNot Nothing Then
                ' Only a JSON boolean true enables HTTP; a string "true" or the number 1 leaves it
                ' False.
                s.HttpEnabled = TypeOf Value(h, "enabled") Is Boolean AndAlso CBool(Value(h, "enabled"))
                s.HttpBaseUrl = Str(Value(h, "baseUrl"))
            End If
        Catch exception As Exception
            s.LoadProblem = exception.GetType().Name & ": " & exception.Message
        End Try
        Return s
    End Function

    Private Shared Function Value(d As Dictionary(Of String, Object), key As String) As Object
        Dim v As Object = Nothing
        If d IsNot Nothing AndAlso d.TryGetValue(key, v) Then Return v
        Return Nothing
    End Function

    ''' <summary>
    ''' Missing keys and JSON null become ""; other values, such as numbers, are converted with the
    ''' current culture.
    ''' </summary>
    Private Shared Function Str(o As Object) As String
        If o Is Nothing Then Return ""
        Return Convert.ToString(o)
    End Function

End Class
