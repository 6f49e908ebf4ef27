Imports System.ComponentModel

''' <summary>
''' Tells bound controls when one of its values changes.
''' </summary>
Public Class NotifyChangeObject
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnValueChanged(propname As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propname))
    End Sub
End Class

''' <summary>
''' A settings object whose changes are told to bound controls.
''' </summary>
Public Class ValidatingObject
    Inherits NotifyChangeObject
End Class
