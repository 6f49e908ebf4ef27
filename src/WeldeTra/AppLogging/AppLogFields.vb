Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace AppLogging

	''' <summary>
	''' Builds and parses app.log's FIELDS column — whitespace-separated
	''' <c>key=value</c> pairs. Values are single-line; every whitespace run in a value
	''' collapses to one underscore so the whitespace boundary stays unambiguous.
	''' </summary>
	Public NotInheritable Class AppLogFields

		Private Sub New()
		End Sub

		''' <summary>
		''' Renders key/value pairs into the canonical FIELDS string. <paramref name="keysAndValues"/>
		''' is an alternating key,value,key,value list (a trailing unpaired key is ignored). Values
		''' are rendered per <see cref="Value"/>; Nothing or empty input yields "". Never throws
		''' or returns Nothing.
		''' </summary>
		Public Shared Function Build(ParamArray keysAndValues As Object()) As String
			Try
				If keysAndValues Is Nothing Then Return ""
				Dim sb As New System.Text.StringBuilder()
				' Steps by two and stops at Length-2, so an unpaired trailing key is never read;
				' five items give pairs at 0 and 2, and item 4 is dropped.
				For i As Integer = 0 To keysAndValues.Length - 2 Step 2
					Dim k = Token(Convert.ToString(keysAndValues(i), CultureInfo.InvariantCulture))
					' Token turns a blank key into "none", so blank keys are dropped here; a key
					' that is literally "none" is dropped too.
					If k = "none" Then Continue For ' a blank key is skipped
					If sb.Length > 0 Then sb.Append(" "c)
					sb.Append(k).Append("="c).Append(Value(keysAndValues(i + 1)))
				Next i
				Return sb.ToString()
			Catch
				Return ""
			End Try
		End Function

		''' <summary>Renders one field value (never throws).</summary>
		Public Shared Function Value(v As Object) As String
			If v Is Nothing OrElse TypeOf v Is DBNull Then Return "none"
			If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
			If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
			' The invariant culture keeps numbers independent of the thread culture; 1.5 always
			' renders as "1.5".
			If TypeOf v Is IFormattable Then Return Token(DirectCast(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture))
			Return Token(v.ToString())
		End Function

		Private Shared Function Token(s As String) As String
			If String.IsNullOrWhiteSpace(s) Then Return "none"
			' "=" becomes "-" so that Parse, which splits each pair at its first "=", always finds
			' the key boundary; "a b=c" renders as "a_b-c".
			Return Regex.Replace(s.Trim(), "\s+", "_").Replace("="c, "-"c)
		End Function

		''' <summary>Parses a FIELDS column back into a case-insensitive key → raw-value map ({} when empty).</summary>
		Public Shared Function Parse(fields As String) As Dictionary(Of String, String)
			Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
			If String.IsNullOrWhiteSpace(fields) Then Return d
			For Each pair In fields.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
				Dim eq = pair.IndexOf("="c)
				' Requiring eq > 0 drops pairs that have no "=" or that start with one; a later
				' duplicate key overwrites an earlier one.
				If eq > 0 Then d(pair.Substring(0, eq)) = pair.Substring(eq + 1)
			Next
			Return d
		End Function

	End Class

End Namespace
