' Declares a WCF service contract with one operation, IxdeRia, which takes a QuaneVanAppNumberEnum
' and returns an ApplicationInfo, offered to callers both as a blocking call and as a Task.
' ConfigurationName ties the contract to the endpoint configuration entry GarveTra.IQuaneVan, and
' the enum's DataContract attribute fixes the name its values are sent under.
Imports System.ServiceModel

Namespace GarveTra
<System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContract(Name:="QuaneVan.AppNumberEnum", [Namespace]:="http://schemas.datacontract.org/2004/07/DradeRa")> _
Public Enum QuaneVanAppNumberEnum
    ''' <summary>
    ''' Data contract serialization sends enum values as member names, not these numbers, so
    ''' renaming a member changes the contract.
    ''' </summary>
    <System.Runtime.Serialization.EnumMember()> Fathom = 1
    <System.Runtime.Serialization.EnumMember()> Impulse = 9
    <System.Runtime.Serialization.EnumMember()> Arrow = 6
    <System.Runtime.Serialization.EnumMember()> xStream = 20

End Enum

<System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0"), _
 ServiceContract(ConfigurationName:="GarveTra.IQuaneVan")> _
Public Interface IQuaneVan

    <OperationContract(Action:="http://tempuri.org/IQuaneVan/IxdeRia", ReplyAction:="http://tempuri.org/IQuaneVan/IxdeRiaResponse")> _
    Function IxdeRia(ByVal AppNmuber As QuaneVanAppNumberEnum) As ApplicationInfo

    ''' <summary>
    ''' Uses the same Action and ReplyAction as IxdeRia, so both methods map to one service
    ''' operation, one blocking and one Task-based.
    ''' </summary>
    <OperationContract(Action:="http://tempuri.org/IQuaneVan/IxdeRia", ReplyAction:="http://tempuri.org/IQuaneVan/IxdeRiaResponse")> _
    Function IxdeRiaAsync(ByVal AppNmuber As QuaneVanAppNumberEnum) As System.Threading.Tasks.Task(Of ApplicationInfo)

End Interface

End Namespace
