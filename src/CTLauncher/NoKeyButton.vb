' A button that cannot be run from the keyboard: it is kept out of the Tab
' order and takes no mnemonic, while a click with the mouse still works.
Public Class NoKeyButton
    Inherits Button

    Public Sub New()
        MyBase.New()
		' Not selectable, so the button never takes focus and Enter or Space cannot press it.
		SetStyle(ControlStyles.Selectable, False)
		TabStop = False
        ' With no mnemonic, an & in Text is drawn as is and no Alt+letter presses the button.
        MyBase.UseMnemonic = False
    End Sub

	''' <summary>
	''' The Win32 message a button is sent to press it (0x00F5).
	''' </summary>
	Private Const BM_CLICK As Integer = 245

    ' A BM_CLICK message raises Click directly, only while the button is
    ' enabled and visible, and is not passed on.
	Protected Overrides Sub WndProc(
		ByRef m As Message)

		' The message is handled here and never reaches the base button.
		If m.Msg = BM_CLICK Then

			If Enabled AndAlso Visible Then
				OnClick(EventArgs.Empty)
			End If

		Else
			MyBase.WndProc(m)
		End If

	End Sub
End Class
