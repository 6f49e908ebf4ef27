Imports System.Windows.Forms

Namespace Delegates

    ''' <summary>
    ''' A form whose public Paramsub(obj) is given values from other threads.
    ''' </summary>
    Public Interface IFormWithParamaterDelegate
        Property AllowLog As Boolean
        ReadOnly Property Form As Form
    End Interface

    ''' <summary>
    ''' Runs the form's Paramsub with a value, on the form's own thread, while its AllowLog is True.
    ''' </summary>
    Public Class ParameterDelegate
        Private ReadOnly _frm As IFormWithParamaterDelegate
        Private Delegate Sub OneParam(obj As Object)

        Public Sub New(frm As IFormWithParamaterDelegate)
            _frm = frm
        End Sub

        Public Sub DelegateFunc(obj As Object)
            If _frm Is Nothing OrElse Not _frm.AllowLog Then Return
            RunOnForm(_frm.Form, New OneParam(Sub(o) CallByName(_frm, "Paramsub", CallType.Method, o)), obj)
        End Sub

        Friend Shared Sub RunOnForm(frm As Form, del As [Delegate], ParamArray args As Object())
            Try
                If frm IsNot Nothing AndAlso frm.InvokeRequired Then
                    If frm.IsDisposed OrElse Not frm.IsHandleCreated Then Return
                    frm.BeginInvoke(del, args)
                Else
                    del.DynamicInvoke(args)
                End If
            Catch ex As ObjectDisposedException
            Catch ex As InvalidOperationException
            End Try
        End Sub
    End Class

    Public Interface INewTwoPDelegate
        Sub ParamSub(obj As Object, obj2 As Object)
    End Interface

    Public Interface INewTwoPDelegatewithForm
        Inherits INewTwoPDelegate
        ReadOnly Property Form As Form
    End Interface

    ''' <summary>
    ''' Runs the form's ParamSub with two values on the form's own thread.
    ''' </summary>
    Public Class NewTwoPDelegate
        Private ReadOnly _frm As INewTwoPDelegatewithForm
        Private Delegate Sub TwoParam(obj As Object, obj2 As Object)

        Public Sub New(frm As INewTwoPDelegatewithForm)
            _frm = frm
        End Sub

        Public Sub DelegateFunc(obj As Object, obj2 As Object)
            ParameterDelegate.RunOnForm(_frm.Form, New TwoParam(AddressOf _frm.ParamSub), obj, obj2)
        End Sub
    End Class

    ''' <summary>
    ''' Runs Paramsub with two typed values on the thread of the form Frm.
    ''' </summary>
    Public MustInherit Class TwoPDelegate(Of f As Form, p1, p2)
        Protected ReadOnly Property Frm As f
        Private Delegate Sub TwoParam(obj As p1, obj2 As p2)

        Public Sub New(parent As f)
            Frm = parent
        End Sub

        Protected MustOverride Sub Paramsub(obj As p1, obj2 As p2)

        Public Sub DelegateFunc(obj As p1, obj2 As p2)
            ParameterDelegate.RunOnForm(Frm, New TwoParam(AddressOf Paramsub), obj, obj2)
        End Sub
    End Class

End Namespace
