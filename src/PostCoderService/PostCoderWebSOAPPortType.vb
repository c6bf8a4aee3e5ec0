Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Xml.Serialization


Namespace PostCoderService

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.postcoderwebsoap.co.uk/websoap/utf-8", ConfigurationName:="PostCoderService.PostCoderWebSOAPPortType")>  _
Public Interface PostCoderWebSOAPPortType
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getThrfareAddresses", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddressAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseList)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseListAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ThrfareAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(UpdatedPostCode))>  _
    Function getThrfareAddresses(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> ThrfareAddressResult
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getThrfareAddresses", ReplyAction:="*")>  _
    Function getThrfareAddressesAsync(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> System.Threading.Tasks.Task(Of ThrfareAddressResult)
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getPremiseList", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddressAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseList)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseListAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ThrfareAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(UpdatedPostCode))>  _
    Function getPremiseList(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> PremiseListResult
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getPremiseList", ReplyAction:="*")>  _
    Function getPremiseListAsync(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> System.Threading.Tasks.Task(Of PremiseListResult)
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getMatchAddress", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddressAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseList)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseListAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ThrfareAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(UpdatedPostCode))>  _
    Function getMatchAddress(ByVal inputString As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> MatchAddressResult
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getMatchAddress", ReplyAction:="*")>  _
    Function getMatchAddressAsync(ByVal inputString As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> System.Threading.Tasks.Task(Of MatchAddressResult)
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getGrids", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddressAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseList)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseListAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ThrfareAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(UpdatedPostCode))>  _
    Function getGrids(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> GridsResult
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getGrids", ReplyAction:="*")>  _
    Function getGridsAsync(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> System.Threading.Tasks.Task(Of GridsResult)
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getPostzon", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(MatchAddressAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseList)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(PremiseListAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ThrfareAddress)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(UpdatedPostCode))>  _
    Function getPostzon(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> PostzonResult
    
    '''<remarks/>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.postcoderwebsoap.co.uk/websoap/utf-8/websoap.php/getPostzon", ReplyAction:="*")>  _
    Function getPostzonAsync(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> System.Threading.Tasks.Task(Of PostzonResult)
    
End Interface

End Namespace
