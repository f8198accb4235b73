' Carries one lookup call's input, a username, password, array of item codes and code type, stored
' as given with no checks. All four are tagged DataMember, so each is serialized under its
' property name.
Imports System.Runtime.Serialization

<DataContract()>
Public Class ProductRequest

    Private sUsername As String
    Private sPassword As String
    Private arCodeList As String()
    Private sCodeType As String

    <DataMember()> _
    Public Property SecurityUsername() As String
        Set(ByVal value As String)
            sUsername = value
        End Set
        Get
            Return sUsername
        End Get
    End Property

    <DataMember()> _
    Public Property SecurityPassword() As String
        Set(ByVal value As String)
            sPassword = value
        End Set
        Get
            Return sPassword
        End Get
    End Property

    ''' <summary>
    ''' The setter keeps the caller's array reference, so later edits to that array show through
    ''' this property.
    ''' </summary>
    <DataMember()> _
    Public Property CodeList() As String()
        Set(ByVal value As String())
            arCodeList = value
        End Set
        Get
            Return arCodeList
        End Get
    End Property

    <DataMember()> _
    Public Property CodeType() As String
        Set(ByVal value As String)
            sCodeType = value
        End Set
        Get
            Return sCodeType
        End Get
    End Property

End Class
