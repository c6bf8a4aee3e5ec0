Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' The proxy part beside the PostCoderWebSOAPPortType contract: the data types that the contract
' names, and the client that Referral.PostCoderLookup creates. Only the members the program reads
' are declared; the endpoint comes from the client section of App.config.
Namespace PostCoderService

    <XmlType([Namespace]:="http://www.postcoderwebsoap.co.uk/websoap/utf-8")>
    Public Class ThrfareAddressResult
        Public Property number_results As Integer
        Public Property addresses As ThrfareAddress()
    End Class

    <XmlType([Namespace]:="http://www.postcoderwebsoap.co.uk/websoap/utf-8")>
    Public Class ThrfareAddress
        Public Property street As String
        Public Property dependent_locality As String
        Public Property post_town As String
        Public Property county As String
        Public Property postcode As String
    End Class

    Public Class PremiseListResult
    End Class

    Public Class PremiseList
    End Class

    Public Class PremiseListAddress
    End Class

    Public Class MatchAddressResult
    End Class

    Public Class MatchAddress
    End Class

    Public Class MatchAddressAddress
    End Class

    Public Class GridsResult
    End Class

    Public Class PostzonResult
    End Class

    Public Class UpdatedPostCode
    End Class

    Partial Public Class PostCoderWebSOAPPortTypeClient
        Inherits ClientBase(Of PostCoderWebSOAPPortType)

        Public Function getThrfareAddresses(ByVal postcode As String, ByVal identifier As String, ByVal username As String, ByVal password As String) As ThrfareAddressResult
            Return MyBase.Channel.getThrfareAddresses(postcode, identifier, username, password)
        End Function

    End Class

End Namespace
