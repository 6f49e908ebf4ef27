Namespace Logging

    ''' <summary>
    ''' Base of classes that log through a Logger they are given; with no logger nothing is written.
    ''' </summary>
    Public Class LoggingClass
        ''' <summary>
        ''' _logger is protected, so derived classes may read or replace it directly. Every method
        ''' here checks it for Nothing before each call, so with no logger set, messages are dropped
        ''' without error.
        ''' </summary>
        Protected _logger As ALogBase

        Public Sub New()
        End Sub

        Public Overridable Property Logger As ALogBase
            Get
                Return _logger
            End Get
            Set(value As ALogBase)
                _logger = value
            End Set
        End Property

        ''' <summary>
        ''' LogData calls _logger itself rather than LogAlways or LogInDebug. An override of those,
        ''' such as LoggingClasswithName's name prefix, therefore does not apply to messages sent
        ''' through LogData.
        ''' </summary>
        Public Overridable Sub LogData(msg As String, bonlyinDebug As Boolean)
            If bonlyinDebug Then
                If _logger IsNot Nothing Then _logger.Logindebug(msg)
            Else
                If _logger IsNot Nothing Then _logger.LogAlways(msg)
            End If
        End Sub

        Public Overridable Sub LogAlways(msg As String)
            If _logger IsNot Nothing Then _logger.LogAlways(msg)
        End Sub

        Public Overridable Sub LogInDebug(msg As String)
            If _logger IsNot Nothing Then _logger.Logindebug(msg)
        End Sub

        Public Overridable Sub LogException(msg As String, ex As Exception)
            If _logger IsNot Nothing Then _logger.LogException(msg, ex)
        End Sub
    End Class

    ''' <summary>
    ''' A LoggingClass whose lines start with its Name.
    ''' </summary>
    Public Class LoggingClasswithName
        Inherits LoggingClass

        Protected Overridable ReadOnly Property Name As String
            Get
                ' Uses the runtime type's name, so each subclass logs under its own class name
                ' without overriding this. For example, LogAlways("started") on an instance of a
                ' class Foo derived from this writes "Foo started".
                Return Me.GetType().Name
            End Get
        End Property

        Public Overrides Sub LogAlways(msg As String)
            ' The prefix is added here and MyBase keeps the single Nothing check on the logger.
            MyBase.LogAlways(Name & " " & msg)
        End Sub

        Public Overrides Sub LogInDebug(msg As String)
            MyBase.LogInDebug(Name & " " & msg)
        End Sub

        Public Overrides Sub LogException(msg As String, ex As Exception)
            MyBase.LogException(Name & " " & msg, ex)
        End Sub
    End Class

End Namespace
