''' <summary>
''' Declares no members, so it adds nothing beyond Object.
''' </summary>
Partial Public Class AAResetMeterData
End Class
