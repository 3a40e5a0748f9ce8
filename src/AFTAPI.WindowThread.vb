' The API service's operations work on the program's windows, so they run on the thread that opened
' the host (the windows' thread), as the framework's ServiceBehavior UseSynchronizationContext
' (on by default) makes them run. Mono's System.ServiceModel has no such dispatch and runs each
' operation on the thread its request came in on; this behavior hands each one to that thread.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

Partial Module AFTAPI

    Friend Class WindowThreadBehavior
        Implements IServiceBehavior

        Private ReadOnly Context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

        Public Sub ApplyDispatchBehavior(Description As ServiceDescription, Host As ServiceHostBase) Implements IServiceBehavior.ApplyDispatchBehavior
            For Each Dispatcher As ChannelDispatcher In Host.ChannelDispatchers
                For Each Endpoint As EndpointDispatcher In Dispatcher.Endpoints
                    For Each Operation As DispatchOperation In Endpoint.DispatchRuntime.Operations
                        Operation.Invoker = New WindowThreadInvoker(Operation.Invoker, Context)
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
        Private ReadOnly Context As Threading.SynchronizationContext

        Public Sub New(Inner As IOperationInvoker, Context As Threading.SynchronizationContext)
            Me.Inner = Inner
            Me.Context = Context
        End Sub

        Public Function Invoke(Instance As Object, Inputs() As Object, ByRef Outputs() As Object) As Object Implements IOperationInvoker.Invoke
            Dim Result As Object = Nothing, Outs() As Object = Nothing, Fault As Exception = Nothing
            Context.Send(Sub()
                             Try
                                 Result = Inner.Invoke(Instance, Inputs, Outs)
                             Catch ex As Exception
                                 Fault = ex
                             End Try
                         End Sub, Nothing)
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
