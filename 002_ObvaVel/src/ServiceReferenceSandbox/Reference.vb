' Defines the data contracts exchanged with a remote service. One is a reply that carries an array
' of Ausweis records and a Fehler text; the other is an evaluation list that carries
' Evaluation_Result entries and an Errors_detected flag. Each class keeps its values in private
' backing fields and exposes them through properties whose setters raise PropertyChanged only when
' the stored value changes. Unrecognised incoming members are kept in ExtensionData, so they
' survive a read-modify-write round trip. The DataContractSerializer works through the DataMember
' properties, while the Serializable path works on the fields, which is why the fields carry their
' own attributes.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization

Namespace ServiceReferenceSandbox
    
    ''' <summary>
    ''' The Name and Namespace in DataContractAttribute, not the class name, must match the XML
    ''' element on the wire, so renaming the class is harmless but changing either attribute value
    ''' stops replies from deserializing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AntwortOffeneKontrolldateien", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class AntwortOffeneKontrolldateien
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps extension data out of the Serializable format, so unknown members
        ''' survive only through the DataContractSerializer, which fills and reads them via the
        ''' ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the Serializable path accept a stream without this field, which
        ''' leaves the array Nothing instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AusweiseField() As Ausweis
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FehlerField As String
        
        ''' <summary>
        ''' Browsable false hides this from property grids, and the setter stores the value without
        ''' raising PropertyChanged, so bindings never see changes to it.
        ''' </summary>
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
        ''' With EmitDefaultValue false, a Nothing array is left out of the XML entirely, and a
        ''' missing element reads back as Nothing, so callers must check for Nothing as well as for
        ''' zero length.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Ausweise() As Ausweis()
            Get
                Return Me.AusweiseField
            End Get
            Set
                ' ReferenceEquals compares identity. Assigning a new array with the same items
                ' still raises the event, while changing elements inside the current array raises
                ' nothing.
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
                ' The same identity rule applies to strings: a different String instance with
                ' identical text raises the event, while assigning Nothing over Nothing does not.
                If (Object.ReferenceEquals(Me.FehlerField, value) <> true) Then
                    Me.FehlerField = value
                    Me.RaisePropertyChanged("Fehler")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters can call this
        ''' unconditionally. The name passed must match the property name exactly for bound views to
        ''' refresh.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Ein Ausweis
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Ausweis", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class Ausweis
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets both strings be absent from a Serializable stream, where they are
        ''' left as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegistriernummerField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AusstellerField As String
        
        ''' <summary>
        ''' Without OptionalField, this field is expected in a Serializable stream, and it holds
        ''' Date.MinValue until it is assigned.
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
        
        '''<summary>
        '''Registriernummer des Ausweises. (optional)
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Registriernummer() As String
            Get
                Return Me.RegistriernummerField
            End Get
            Set
                ' Setting Nothing on an object whose number was never set raises nothing, because
                ' the field already holds Nothing.
                If (Object.ReferenceEquals(Me.RegistriernummerField, value) <> true) Then
                    Me.RegistriernummerField = value
                    Me.RaisePropertyChanged("Registriernummer")
                End If
            End Set
        End Property
        
        '''<summary>
        '''Aussteller des Ausweises
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property Aussteller() As String
            Get
                Return Me.AusstellerField
            End Get
            Set
                ' EmitDefaultValue false on this property means an unset Aussteller is omitted
                ' from the XML rather than written as an empty or nil element.
                If (Object.ReferenceEquals(Me.AusstellerField, value) <> true) Then
                    Me.AusstellerField = value
                    Me.RaisePropertyChanged("Aussteller")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired true makes deserialization throw if the element is missing, and because
        ''' EmitDefaultValue is left at its default, the date is always written, even Date.MinValue.
        ''' Members without Order come first, then those with Order ascending, so the XML must read
        ''' Registriernummer, Aussteller, then NummerErzeugtAm.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property NummerErzeugtAm() As Date
            Get
                Return Me.NummerErzeugtAmField
            End Get
            Set
                ' Date.Equals compares ticks only, so assigning the same instant with a different
                ' Kind raises nothing. Likewise, assigning Date.MinValue to a fresh object raises
                ' nothing, because the field already holds that value.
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
    
    '''<summary>
    '''Liste von Evaluation_List
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Evaluation_Result_List", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class Evaluation_Result_List
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the list be absent from a Serializable stream, where it reads back as
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Evaluation_ListField() As Evaluation_Result
        
        ''' <summary>
        ''' Without OptionalField, the flag is expected in a Serializable stream, and it starts as
        ''' False.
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
                ' Identity comparison means that only replacing the whole array notifies
                ' listeners; filling or editing the existing array's slots does not.
                If (Object.ReferenceEquals(Me.Evaluation_ListField, value) <> true) Then
                    Me.Evaluation_ListField = value
                    Me.RaisePropertyChanged("Evaluation_List")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired true makes a reply without this element fail to deserialize, and a False
        ''' value is still written out because the default-value rule does not suppress it here.
        ''' Evaluation_List has no Order, so it precedes this member in the XML.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property Errors_detected() As Boolean
            Get
                Return Me.Errors_detectedField
            End Get
            Set
                ' Boolean Equals compares values, so assigning False to a fresh object, or True
                ' twice in a row, raises no event.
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
    
    '''<summary>
    '''Result of one Check
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Evaluation_Result", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService"),  _
     System.SerializableAttribute()>  _
    Public Class Evaluation_Result
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' All five strings are OptionalField, so a Serializable stream may omit any of them and
        ''' each then stays Nothing.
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
        
        '''<summary>
        '''key of value (optional)
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Key() As String
            Get
                Return Me.KeyField
            End Get
            Set
                ' Key has no Order, so it is written before the ordered members. The full XML
                ' sequence is Key, CheckOn, Result, Error_Warning, TagPath.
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
                ' Like the other string members, CheckOn is omitted from the XML when Nothing, so
                ' a reader cannot tell an empty-string value from an absent one unless the sender
                ' wrote the empty string.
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
                ' Notification fires on reference change, so re-reading the same text into a new
                ' string instance raises PropertyChanged again.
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
                ' Error_Warning carries Order 3, so reordering the Order values here changes the
                ' element sequence the other side must accept.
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
                ' TagPath has the highest Order, so it is the last element written and read for
                ' each result.
                If (Object.ReferenceEquals(Me.TagPathField, value) <> true) Then
                    Me.TagPathField = value
                    Me.RaisePropertyChanged("TagPath")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is separate from the other classes' RaisePropertyChanged methods: each class owns
        ''' its own PropertyChanged event, so handlers must be attached per instance.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
