' Carries user, expiry and hardware ID strings, serialized by data contract under fixed names.
Imports System.Runtime.Serialization

<Serializable>
<DataContract>
Public Class LicensePayload
    <DataMember(Name:="User")>
    Public Property User As String


    <DataMember(Name:="Expiry")>
    Public Property Expiry As String

    <DataMember(Name:="HWID")>
    Public Property HWID As String
End Class
