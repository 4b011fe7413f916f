Option Explicit On 

Imports System.Threading

Public MustInherit Class ThreadWrapperBase 'Wraps some of the mundane tasks required to perform a very simple, but 
    'Where the underlying systems of threaded jobs have an associated event.

    Public Event TaskComplete()
    Public ReadOnly Thread As Threading.Thread
    Private _IsCompleted As Boolean

    Protected MustOverride Sub DoTask() 'Time-consuming task must be performed here (Supra slow internet connection)

    Public Sub New()
        MyBase.New()
        Thread = New Threading.Thread(AddressOf StartTask)
    End Sub

    Overridable Sub [Start]() 'Starts thread
        Thread.Start()
    End Sub

    Overridable Sub [Stop]() 'Stops thread in dictatorial, abrupt way (no grace period)
        Thread.Abort()
    End Sub

    Public ReadOnly Property IsCompleted() As Boolean
        Get
            Return _IsCompleted
        End Get
    End Property

    Private Sub StartTask()
        _IsCompleted = False
        DoTask()
        _IsCompleted = True
        RaiseEvent TaskComplete()
    End Sub
End Class
