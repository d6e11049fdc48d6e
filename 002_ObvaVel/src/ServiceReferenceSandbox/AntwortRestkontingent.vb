' Defines a serializable response contract with a required integer Kontingent and an optional
' string Fehler. During deserialization the serializer fills both through their DataMember
' properties. Incoming members this class does not declare are kept in ExtensionData, so they
' survive a round trip. Each setter raises PropertyChanged only when the stored value changes.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace ServiceReferenceSandbox
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AntwortRestkontingent", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.Serializable()>  _
    Public Class AntwortRestkontingent
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Binary serialization skips this field; the data contract serializer reaches it through
        ''' IExtensibleDataObject.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private KontingentField As Integer
        
        ''' <summary>
        ''' Lets a binary payload that lacks this field still deserialize, leaving it Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FehlerField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Deserialization fails if the element is absent from the message, even though the field
        ''' itself defaults to 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Kontingent() As Integer
            Get
                Return Me.KontingentField
            End Get
            Set
                If (Me.KontingentField.Equals(value) <> true) Then
                    Me.KontingentField = value
                    Me.RaisePropertyChanged("Kontingent")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing value is left out of the output entirely; Order 1 places the element after
        ''' Kontingent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property Fehler() As String
            Get
                Return Me.FehlerField
            End Get
            Set
                ' Compares references, so assigning an equal string held in a different instance
                ' still raises the event.
                If (Object.ReferenceEquals(Me.FehlerField, value) <> true) Then
                    Me.FehlerField = value
                    Me.RaisePropertyChanged("Fehler")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived classes can notify too; the name passed must match the property's
        ''' name exactly.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
