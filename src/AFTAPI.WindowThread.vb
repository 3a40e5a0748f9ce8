' The API service's operations work on the program's windows, so they run on the thread that opened
' the host (the windows' thread), as the framework's ServiceBehavior UseSynchronizationContext
' (on by default) makes them run. Mono's System.ServiceModel has no such dispatch and runs each
' operation on the thread its request came in on; this behavior hands each one to that thread,
' through a control made on it when the host is set up.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

Partial Module AFTAPI

    Friend Class WindowThreadBehavior
        Implements IServiceBehavior

        Private ReadOnly WindowThread As New Windows.Forms.Control

        Public Sub New()
            WindowThread.CreateControl()
        End Sub

        Public Sub ApplyDispatchBehavior(Description As ServiceDescription, Host As ServiceHostBase) Implements IServiceBehavior.ApplyDispatchBehavior
            For Each Dispatcher As ChannelDispatcher In Host.ChannelDispatchers
                For Each Endpoint As EndpointDispatcher In Dispatcher.Endpoints
                    For Each Operation As DispatchOperation In Endpoint.DispatchRuntime.Operations
                        Operation.Invoker = New WindowThreadInvoker(Operation.Invoker, WindowThread)
                    Next
                Next
            Next
        End Sub

        Public Sub AddBindingParameters(Description As ServiceDescription, Host As ServiceHostBase, Endpoints As ObjectModel.Collection(Of ServiceEndpoint), Parameters As BindingParameterCollection) Implements IServiceBehavior.AddBindingParameters
        End Sub

        Public Sub Validate(Description As ServiceDescription, Host As ServiceHostBase) Implements IServiceBehavior.Validate
        End Sub
    End Class

    Private Class WindowThreadInvoker
        Implements IOperationInvoker

        Private ReadOnly Inner As IOperationInvoker
        Private ReadOnly WindowThread As Windows.Forms.Control

        Public Sub New(Inner As IOperationInvoker, WindowThread As Windows.Forms.Control)
            Me.Inner = Inner
            Me.WindowThread = WindowThread
        End Sub

        Public Function Invoke(Instance As Object, Inputs() As Object, ByRef Outputs() As Object) As Object Implements IOperationInvoker.Invoke
            Dim Result As Object = Nothing, Outs() As Object = Nothing, Fault As Exception = Nothing
            WindowThread.Invoke(New Action(Sub()
                                               Try
                                                   Result = Inner.Invoke(Instance, Inputs, Outs)
                                               Catch ex As Exception
                                                   Fault = ex
                                               End Try
                                           End Sub))
            If Fault IsNot Nothing Then Throw Fault
            Outputs = Outs
            Return Result
        End Function

        Public Function AllocateInputs() As Object() Implements IOperationInvoker.AllocateInputs
            Return Inner.AllocateInputs()
        End Function

        Public ReadOnly Property IsSynchronous As Boolean Implements IOperationInvoker.IsSynchronous
            Get
                Return True
            End Get
        End Property

        Public Function InvokeBegin(Instance As Object, Inputs() As Object, Callback As AsyncCallback, State As Object) As IAsyncResult Implements IOperationInvoker.InvokeBegin
            Return Inner.InvokeBegin(Instance, Inputs, Callback, State)
        End Function

        Public Function InvokeEnd(Instance As Object, ByRef Outputs() As Object, Result As IAsyncResult) As Object Implements IOperationInvoker.InvokeEnd
            Return Inner.InvokeEnd(Instance, Outputs, Result)
        End Function
    End Class

End Module
