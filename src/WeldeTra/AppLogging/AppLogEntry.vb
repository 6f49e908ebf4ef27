Namespace AppLogging

	''' <summary>One parsed line of app.log (WHEN / whoami / what / details).</summary>
	Public Class AppLogEntry
		Public Property LoggedAt() As Date
		Public Property FileIndex() As Integer
		Public Property Level() As AppLogLevel
		Public Property Source() As String = ""
		Public Property Tags() As New List(Of String)
		Public Property Message() As String = ""
		Public Property Detail() As String
		''' <summary>The who column verbatim (e.g. "HuntIncident#85[A.34.3]").</summary>
		Public Property Actor() As String = ""
		''' <summary>The ref column ("Report#..."; "N/A" when none applies).</summary>
		Public Property Ref() As String = ""
		''' <summary>The fields column ("key=value ...").</summary>
		Public Property Fields() As String = ""

		''' <summary>Value for one typed key (e.g. "dur"); Nothing when absent.</summary>
		Public Function Field(key As String) As String
			' Re-parses the whole column on every call; key lookup ignores case, and a key
			' repeated in the column yields its last value.
			Dim d = AppLogFields.Parse(Fields)
			Dim v As String = Nothing
			If d.TryGetValue(key, v) Then Return v
			Return Nothing
		End Function

		' ---- views the grid binds to ----

		Public ReadOnly Property LevelString() As String
			Get
				Return Level.ToString()
			End Get
		End Property

		Public ReadOnly Property DetailPreview() As String
			Get
				If String.IsNullOrEmpty(Detail) Then Return ""
				Dim s = Detail.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(ChrW(9), " ").Trim()
				' Caps the preview at 200 characters plus "...", so a 250-character detail shows
				' as 203 characters.
				Return If(s.Length <= 200, s, s.Substring(0, 200) & "...")
			End Get
		End Property

		Public ReadOnly Property TagsDisplay() As String
			Get
				Return If(Tags Is Nothing OrElse Tags.Count = 0, "", String.Join(", ", Tags))
			End Get
		End Property

	End Class
End Namespace
