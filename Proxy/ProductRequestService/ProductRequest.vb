' Holds the data sent in a product request: a list of codes, a code type, and a username and
' password, serialized as a data contract. Each property setter stores a new value only when it is
' a different reference from the current one, then raises PropertyChanged with that property's
' name. ExtensionData keeps any received members that this type does not declare, so they survive
' a round trip.
Option Strict On
Option Explicit On


Namespace ProductRequestService
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ProductRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/DRABELIO.Framework"),  _
     System.SerializableAttribute()>  _
    Public Class ProductRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this out of serialization driven by the Serializable attribute; data
        ''' contract serialization reaches it through the ExtensionData property instead.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets data that lacks this member still deserialize, leaving the field
        ''' Nothing; the same holds for the three fields below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeListField As System.Collections.Generic.List(Of String)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityPasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecurityUsernameField As String
        
        '''<remarks/>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike the data members, assigning extension data raises no change notification.
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeList() As System.Collections.Generic.List(Of String)
            Get
                Return Me.CodeListField
            End Get
            Set
                ' The comparison is by reference, so replacing the list with a new one holding the
                ' same codes raises the event, while adding items to the current list raises
                ' nothing.
                If (Object.ReferenceEquals(Me.CodeListField, value) <> true) Then
                    Me.CodeListField = value
                    Me.RaisePropertyChanged("CodeList")
                End If
            End Set
        End Property
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeType() As String
            Get
                Return Me.CodeTypeField
            End Get
            Set
                ' For strings, two separate instances holding the same text count as different
                ' here, so the event can fire without a visible change.
                If (Object.ReferenceEquals(Me.CodeTypeField, value) <> true) Then
                    Me.CodeTypeField = value
                    Me.RaisePropertyChanged("CodeType")
                End If
            End Set
        End Property
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SecurityPassword() As String
            Get
                Return Me.SecurityPasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SecurityPasswordField, value) <> true) Then
                    Me.SecurityPasswordField = value
                    Me.RaisePropertyChanged("SecurityPassword")
                End If
            End Set
        End Property
        
        '''<remarks/>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SecurityUsername() As String
            Get
                Return Me.SecurityUsernameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SecurityUsernameField, value) <> true) Then
                    Me.SecurityUsernameField = value
                    Me.RaisePropertyChanged("SecurityUsername")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Only RaisePropertyChanged fires this, and every setter calls it after the backing field
        ''' is updated, so handlers already see the new value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' With no subscribed handlers, RaiseEvent does nothing, so setters are harmless before
            ' any binding exists.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
