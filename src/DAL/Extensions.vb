Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices

Module DateExtensions
	<Extension()>
	Sub Print(dt As Date)
		Console.WriteLine(dt.ToString)
	End Sub

	<Extension()>
	Public Function Sqlstring(dt As Date) As String
		' Quoted literal for embedding a date in SQL text, in 24-hour time to the second;
		' milliseconds are dropped.
		Return "'" & dt.ToString("yyyy-MM-dd HH:mm:ss") & "'"
	End Function


	<Extension()>
	Public Function DevExpressLongDate(dt As Date) As String
		Return dt.ToString("dd/MM/yyyy HH:mm:ss")
	End Function

	<Extension()>
	Public Function AusLongDate(dt As Date) As String
		Return dt.ToString("dd/MM/yyyy HH:mm:ss")
	End Function

	''' <summary>
	''' dd/MM/yyyy h:mm:ss tt
	''' and dont use sort on
	''' </summary>
	<Extension()>
	Public Function AusPMDate(dt As Date) As String
		Return dt.ToString("dd/MM/yyyy h:mm:ss tt")
	End Function


	<Extension()>
	Public Function ExtraLongAusDate(sdate As Date) As String
		Return Format(sdate, "dd/MM/yyyy HH:mm:ss.fff")
	End Function

	<Extension()>
	Public Function ConvertAusLongDate(ByRef dt As Date, str As String) As Boolean
		' Returns True only when str matches dd/MM/yyyy HH:mm:ss exactly under the invariant
		' culture.
		Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt)
	End Function

	<Extension()>
	Public Function FiledateHourTime(sdate As Date) As String
		Return Format(sdate, "yyyy_MM_dd_HH")
	End Function

	<Extension()>
	Public Function FiledateTimeFull(sdate As Date) As String
		' Underscore-separated stamp of year, month, day, hour, minutes and seconds.
		Return Format(sdate, "yyyy_MM_dd_HH_mm_ss")
	End Function

	<Extension()>
	Public Function FiledateTimeWithSeconds(sdate As Date) As String
		' Filename-friendly stamp with date parts joined by hyphens and time parts by underscores,
		' avoiding colons.
		Return Format(sdate, "yyyy-MM-dd_HH_mm_ss")
	End Function


	<Extension()>
	Public Function ConvertAusExtraLongDate(ByRef dt As Date, str As String) As Boolean
		' Like ConvertAusLongDate, but requires exactly three millisecond digits.
		Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt)

	End Function

	<Extension()>
	Public Function AusShortTime(sdate As Date) As String
		Return Format(sdate, "HH:mm:ss")
	End Function

End Module

Module CommandExtensions
	<Extension()>
	Sub Print(cmd As SqlClient.SqlCommand)
		Console.WriteLine(GetsqlRaw(cmd))
	End Sub

	<Extension()>
	Public Function GetsqlRaw(cmd As SqlCommand) As String
		' Inlines parameter values by replacing each parameter name in the text, giving readable
		' SQL for printing rather than for execution.
		Dim toreturn = cmd.CommandText
		For Each para As SqlParameter In cmd.Parameters.Cast(Of SqlParameter)().OrderByDescending(Function(x) x.ParameterName.Length)
			toreturn = toreturn.Replace(para.ParameterName, GetValuestring(para))
		Next
		Return toreturn
	End Function

	Private Function GetValuestring(param As SqlParameter) As String
		Dim toreturn As String
		' Expects a non-null Value; dates are quoted with millisecond precision, strings are
		' quoted as they are, booleans become 1 or 0, and everything else uses ToString.
		If param.Value.GetType Is GetType(Date) Then
			toreturn = "'" & SQLDate(param.Value) & "'"
		ElseIf param.Value.GetType Is GetType(String) Then
			toreturn = "'" & param.Value & "'"
		ElseIf param.Value.GetType Is GetType(Boolean) Then
			If CBool(param.Value) Then
				toreturn = 1
			Else
				toreturn = 0
			End If
		Else
			toreturn = param.Value.ToString
		End If
		Return toreturn
	End Function


	Private Function SQLDate(sdate As Date) As String
		Return Format(sdate, "yyyy-MM-dd HH:mm:ss.fff")
	End Function

End Module
