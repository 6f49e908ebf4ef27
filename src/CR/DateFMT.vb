Imports System.Globalization

''' <summary>
''' The date formats the programs write and read, and the value that marks a date as not set.
''' </summary>
Public Module DateFMT
    ''' <summary>
    ''' A date not yet set: inside SQL Server's datetime range, and apart from the 1/1/1900 the
    ''' tables use as their own marker. (DateNotSet is the same name.)
    ''' </summary>
    Public Const DATENOTSET As Date = #1/1/1800#
    Public Const NewDate As Date = DATENOTSET

    Public Const LongDate As String = "yyyy-MM-dd HH:mm:ss"
    Public Const ExtraLongDate As String = "dd/MM/yyyy HH:mm:ss.fff" ' as collectors send times (from.updatedTime, ReadTime)
    Public Const ShortDate As String = "yyyy-MM-dd"
    Public Const ShortTime As String = "HH:mm"
    ''' <summary>
    ''' Date and minute in a form that sorts and fits in a file name.
    ''' </summary>
    Public Const FiledateTime As String = "yyyyMMddHHmm"

    Public Function GetLongDate(dt As Date) As String
        Return dt.ToString(LongDate, CultureInfo.InvariantCulture)
    End Function

    Public Function GetExtraLongDate(dt As Date) As String
        Return dt.ToString(ExtraLongDate, CultureInfo.InvariantCulture)
    End Function

    Public Function GetFiledateTimeFull(dt As Date) As String
        Return dt.ToString("yyyy-MM-dd_HH-mm", CultureInfo.InvariantCulture)
    End Function

    Public Function GetFiledateTimeWithSeconds(dt As Date) As String
        Return dt.ToString("yyyy-MM-dd_HH-mm-ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Date and hour: one file an hour.
    ''' </summary>
    Public Function GetFiledateHourTime(dt As Date) As String
        Return dt.ToString("yyyyMMdd_HH", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Reads a LongDate text into dt; False (dt unchanged) when it is not one.
    ''' </summary>
    Public Function ConvertLongDate(str As String, ByRef dt As Date) As Boolean
        Dim d As Date
        If Date.TryParseExact(str, LongDate, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
            dt = d
            Return True
        End If
        Return False
    End Function
End Module
