Imports System.IO
Imports System.Windows.Forms

Namespace Logging

    ''' <summary>
    ''' The root of every logger: a line either always, only in debug, or with an exception.
    ''' </summary>
    Public MustInherit Class ALog
        Public MustOverride Sub LogMessage(msg As String, blog As Boolean)

        Public Overridable Sub LogAlways(msg As String)
            LogMessage(msg, True)
        End Sub

        Public Overridable Sub Logindebug(msg As String)
            LogMessage(msg, ShouldLogDebug)
        End Sub

        Public Overridable Sub LogException(msg As String, ex As Exception)
            LogMessage(msg & " " & If(ex Is Nothing, "", ex.ToString), True)
        End Sub

        Public Overridable ReadOnly Property ShouldLogDebug As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A logger that can also show its lines on a form (IFormLogger).
    ''' </summary>
    Public MustInherit Class ALogBase
        Inherits ALog

        Private _del As OneParameterDelegate

        ''' <summary>
        ''' From now on each written line is also shown on the form while its AllowLog is True.
        ''' </summary>
        Public Sub InitFormLogger(frm As IFormLogger)
            _del = If(frm Is Nothing, Nothing, New OneParameterDelegate(frm))
        End Sub

        Protected Sub LogToFormLogger(msg As String)
            Dim d = _del
            If d IsNot Nothing Then d.DelegateSub(msg)
        End Sub

        ''' <summary>
        ''' Fills the list with the lines of the log file; a missing file leaves it empty.
        ''' </summary>
        Public Shared Sub LoadFile(spath As String, lb As ListBox)
            lb.Items.Clear()
            If Not File.Exists(spath) Then Return
            Using fs As New FileStream(spath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                  sr As New StreamReader(fs)
                Do While Not sr.EndOfStream
                    lb.Items.Add(sr.ReadLine)
                Loop
            End Using
        End Sub
    End Class

End Namespace
