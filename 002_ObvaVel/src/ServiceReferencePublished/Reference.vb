' Five data-contract classes carry the replies of a remote service through the
' DataContractSerializer: AntwortRestkontingent and AntwortOffeneKontrolldateien are replies, and
' the latter holds an array of Ausweis records, while Evaluation_Result_List wraps an array of
' Evaluation_Result entries plus a required flag. Every class follows one pattern: a private
' backing field per member, a property whose setter raises PropertyChanged only when its
' comparison sees a change, and an ExtensionData slot that keeps XML elements the contract does
' not declare so they survive a read-then-write round trip. Strict and explicit options make every
' conversion and declaration visible at compile time.
Option Strict On
Option Explicit On


Namespace ServiceReferencePublished
    
    ''' <summary>
    ''' Reply whose Kontingent element must be present on read, while Fehler may be absent; by the
    ''' serializer's ordering rule, members without an Order come first, so Kontingent is written
    ''' before Fehler (Order 1).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Name]:="AntwortRestkontingent", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class AntwortRestkontingent
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized only affects the Serializable formatter path, which therefore drops
        ''' unknown elements; the DataContractSerializer fills this slot instead through
        ''' IExtensibleDataObject.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds 0 until a value is set or read, and carries no OptionalField mark because the
        ''' contract treats it as mandatory.
        ''' </summary>
        Private KontingentField As Integer
        
        ''' <summary>
        ''' OptionalField lets the Serializable formatter read older streams in which this field
        ''' does not exist, leaving it Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FehlerField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' The serializer stores here the elements it could not match to a member, and
                ' writes them back out when this object is serialized again.
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes reading fail with a SerializationException when the element is missing,
        ''' and on writing the value is always emitted, zero included.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Kontingent() As Integer
            Get
                Return Me.KontingentField
            End Get
            Set
                ' Integer equality, so assigning the number already held, for example 5 over 5,
                ' changes nothing and raises no event.
                If (Me.KontingentField.Equals(value) <> true) Then
                    Me.KontingentField = value
                    Me.RaisePropertyChanged("Kontingent")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With EmitDefaultValue false, a Fehler of Nothing is left out of the message entirely
        ''' rather than written as a nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property Fehler() As String
            Get
                Return Me.FehlerField
            End Get
            Set
                ' Strings are compared by reference, not by content, so assigning an equal text
                ' held in a different String instance still counts as a change and raises
                ' PropertyChanged.
                If (Object.ReferenceEquals(Me.FehlerField, value) <> true) Then
                    Me.FehlerField = value
                    Me.RaisePropertyChanged("Fehler")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners receive the property name through PropertyChangedEventArgs and are called
        ''' synchronously on the thread that ran the setter.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters are safe to call before
        ''' anyone subscribes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply with two optional members, both without an Order, so the serializer writes them in
    ''' alphabetical order: Ausweise first, then Fehler, each omitted when Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Name]:="AntwortOffeneKontrolldateien", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class AntwortOffeneKontrolldateien
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' An array of Ausweis records; it stays Nothing when the reply carries no such element, so
        ''' callers must check for Nothing before looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AusweiseField() As Ausweis
        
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Ausweise() As Ausweis()
            Get
                Return Me.AusweiseField
            End Get
            Set
                ' The check is on the array reference, so assigning a new array with identical
                ' contents raises the event, while changing elements inside the current array
                ' raises nothing.
                If (Object.ReferenceEquals(Me.AusweiseField, value) <> true) Then
                    Me.AusweiseField = value
                    Me.RaisePropertyChanged("Ausweise")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Fehler() As String
            Get
                Return Me.FehlerField
            End Get
            Set
                ' Same reference-based change test as the other string setters; only a different
                ' String instance or Nothing triggers a notification.
                If (Object.ReferenceEquals(Me.FehlerField, value) <> true) Then
                    Me.FehlerField = value
                    Me.RaisePropertyChanged("Fehler")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Record element nested in AntwortOffeneKontrolldateien.Ausweise, written in the order
    ''' Registriernummer, Aussteller (Order 1), NummerErzeugtAm (Order 2).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Name]:="Ausweis", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class Ausweis
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegistriernummerField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AusstellerField As String
        
        ''' <summary>
        ''' A Date value that defaults to DateTime.MinValue, and that default is what gets written
        ''' if the property is never assigned, because the member is required.
        ''' </summary>
        Private NummerErzeugtAmField As Date
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Registriernummer() As String
            Get
                Return Me.RegistriernummerField
            End Get
            Set
                ' Nothing is allowed here; with EmitDefaultValue false it leads to the element
                ' being omitted on output.
                If (Object.ReferenceEquals(Me.RegistriernummerField, value) <> true) Then
                    Me.RegistriernummerField = value
                    Me.RaisePropertyChanged("Registriernummer")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property Aussteller() As String
            Get
                Return Me.AusstellerField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AusstellerField, value) <> true) Then
                    Me.AusstellerField = value
                    Me.RaisePropertyChanged("Aussteller")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required on read, so a message lacking this element cannot be turned into an Ausweis.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property NummerErzeugtAm() As Date
            Get
                Return Me.NummerErzeugtAmField
            End Get
            Set
                ' DateTime.Equals compares ticks only, so assigning the same instant with a
                ' different DateTimeKind is not treated as a change and the stored Kind stays as
                ' it was.
                If (Me.NummerErzeugtAmField.Equals(value) <> true) Then
                    Me.NummerErzeugtAmField = value
                    Me.RaisePropertyChanged("NummerErzeugtAm")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Container whose Evaluation_List member, unordered, is written before Errors_detected (Order
    ''' 1); the flag is required, the list optional.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Name]:="Evaluation_Result_List", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class Evaluation_Result_List
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds Evaluation_Result entries; Nothing means the element was absent, whereas an empty
        ''' array is still written as an empty element because only Nothing counts as the default.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Evaluation_ListField() As Evaluation_Result
        
        ''' <summary>
        ''' Defaults to False, and since it is required, that False is written even when the flag
        ''' was never set.
        ''' </summary>
        Private Errors_detectedField As Boolean
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Evaluation_List() As Evaluation_Result()
            Get
                Return Me.Evaluation_ListField
            End Get
            Set
                ' Reference comparison again: in-place edits of Evaluation_Result items raise
                ' nothing here, though each item raises its own PropertyChanged.
                If (Object.ReferenceEquals(Me.Evaluation_ListField, value) <> true) Then
                    Me.Evaluation_ListField = value
                    Me.RaisePropertyChanged("Evaluation_List")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property Errors_detected() As Boolean
            Get
                Return Me.Errors_detectedField
            End Get
            Set
                ' Boolean equality means toggling to the current value is silent; only a real
                ' True/False flip notifies listeners.
                If (Me.Errors_detectedField.Equals(value) <> true) Then
                    Me.Errors_detectedField = value
                    Me.RaisePropertyChanged("Errors_detected")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Entry of Evaluation_Result_List made of five optional strings, written in the order Key,
    ''' CheckOn, Result, Error_Warning, TagPath through Order values 1 to 4 after the unordered Key.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Name]:="Evaluation_Result", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class Evaluation_Result
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Every string field here is optional, so any element missing from the message is simply
        ''' left Nothing rather than causing a read error.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KeyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CheckOnField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Error_WarningField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TagPathField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Key() As String
            Get
                Return Me.KeyField
            End Get
            Set
                ' Key uses the same reference test as the other string members, so callers
                ' comparing keys should compare text, not rely on the event.
                If (Object.ReferenceEquals(Me.KeyField, value) <> true) Then
                    Me.KeyField = value
                    Me.RaisePropertyChanged("Key")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property CheckOn() As String
            Get
                Return Me.CheckOnField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CheckOnField, value) <> true) Then
                    Me.CheckOnField = value
                    Me.RaisePropertyChanged("CheckOn")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Result() As String
            Get
                Return Me.ResultField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultField, value) <> true) Then
                    Me.ResultField = value
                    Me.RaisePropertyChanged("Result")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Error_Warning() As String
            Get
                Return Me.Error_WarningField
            End Get
            Set
                ' Left Nothing when the entry carries no Error_Warning element, and then omitted
                ' again on output.
                If (Object.ReferenceEquals(Me.Error_WarningField, value) <> true) Then
                    Me.Error_WarningField = value
                    Me.RaisePropertyChanged("Error_Warning")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property TagPath() As String
            Get
                Return Me.TagPathField
            End Get
            Set
                ' TagPath is the last member in the contract order (Order 4), so it is read and
                ' written after all other members of the entry.
                If (Object.ReferenceEquals(Me.TagPathField, value) <> true) Then
                    Me.TagPathField = value
                    Me.RaisePropertyChanged("TagPath")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each of the five classes has its own identical Protected helper, so a subclass can raise
        ''' notifications for members it adds.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
