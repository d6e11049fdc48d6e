' Wraps a SOAP service in a typed client, where each operation can be called with a ready-made
' request message or with plain arguments that are packed into a new request body. The
' plain-argument overloads build the Request and its Body, then call the same operation through
' the service interface. That lands in the explicit implementation, which forwards to the channel
' held by ClientBase. Synchronous overloads unwrap the result field from the response body, while
' asynchronous ones hand back the task of the whole response. KontrolldateiPruefenRequestBody is
' the body message for KontrolldateiPruefen, and its DataContract namespace and member order fix
' the shape of the serialized XML. The client's constructors decide which endpoint and binding the
' channel uses, so the client must be built with a usable endpoint before any operation is called.
Namespace ServiceReferenceSandbox
    
    ''' <summary>
    ''' Serializable body of a KontrolldateiPruefen request; the serializer qualifies each member
    ''' element with the namespace in the DataContract attribute, so changing that namespace changes
    ''' every element name on the wire. DebuggerStepThrough makes the debugger step over its
    ''' members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class KontrolldateiPruefenRequestBody
        
        ''' <summary>
        ''' Order values 0 to 5 fix the element sequence in the serialized body;
        ''' EmitDefaultValue:=false means a Nothing Username is left out of the message entirely
        ''' rather than written as an empty or nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public Username As String
        
        ''' <summary>
        ''' Passwort is a plain string member at position 1; like Username it is omitted when
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=1)>  _
        Public Passwort As String
        
        ''' <summary>
        ''' Ausweisnummer is omitted when Nothing, so a call without a number sends no element for
        ''' it at all.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=2)>  _
        Public Ausweisnummer As String
        
        ''' <summary>
        ''' Kontrolldatei carries an XML element that is embedded in the body; a Nothing element is
        ''' omitted rather than serialized as empty.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=3)>  _
        Public Kontrolldatei As System.Xml.XmlElement
        
        ''' <summary>
        ''' The Boolean members lack EmitDefaultValue:=false, so they are always written, False
        ''' included; the receiver always gets an explicit value for Schemapruefung and
        ''' Inhaltpruefung.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute([Order]:=4)>  _
        Public Schemapruefung As Boolean
        
        ''' <summary>
        ''' Last element of the body, written even when False for the same reason as Schemapruefung.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute([Order]:=5)>  _
        Public Inhaltpruefung As Boolean
        
        ''' <summary>
        ''' Leaves the strings and the element at Nothing and both flags at False; the client's
        ''' overloads use this constructor and then set each field one by one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Fills every member in one step; the parameters shadow the fields of the same name, so
        ''' Me. is needed on each assignment to reach the field instead of reassigning the
        ''' parameter.
        ''' </summary>
        Public Sub New(ByVal Username As String, ByVal Passwort As String, ByVal Ausweisnummer As String, ByVal Kontrolldatei As System.Xml.XmlElement, ByVal Schemapruefung As Boolean, ByVal Inhaltpruefung As Boolean)
            MyBase.New
            Me.Username = Username
            Me.Passwort = Passwort
            Me.Ausweisnummer = Ausweisnummer
            Me.Kontrolldatei = Kontrolldatei
            Me.Schemapruefung = Schemapruefung
            Me.Inhaltpruefung = Inhaltpruefung
        End Sub
    End Class
    
    ''' <summary>
    ''' Client for the service interface; ClientBase supplies the Channel through which every call
    ''' is sent, and this class adds overloads that take plain values instead of request messages.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DibtEnergieAusweisServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap)
        Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap
        
        ''' <summary>
        ''' Uses the default endpoint for this contract from the application configuration, so
        ''' construction depends on that configuration being present.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configured endpoint entry whose name matches endpointConfigurationName.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding settings from the named entry but sends to remoteAddress, which
        ''' overrides the configured address; the string must be a valid URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, with the address already parsed into an EndpointAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entry, because the caller supplies both binding and address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Explicit implementation of the interface's Datenregistratur under a longer name; the
        ''' overloads below reach it through a cast to the interface. It passes the request
        ''' unchanged to the channel, and any fault or transport exception raised there propagates,
        ''' since nothing in this class catches it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceReferenceSandbox_DibtEnergieAusweisServiceSoap_Datenregistratur(ByVal request As ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest) As ObvaVel.ServiceReferenceSandbox.DatenregistraturResponse Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.Datenregistratur
            Return MyBase.Channel.Datenregistratur(request)
        End Function
        
        ''' <summary>
        ''' Builds a DatenregistraturRequest whose body carries only doc and sends it. It then
        ''' returns DatenregistraturResult from the response body, so the caller passes in an
        ''' XmlElement and gets an XmlElement back.
        ''' </summary>
        Public Function Datenregistratur(ByVal doc As System.Xml.XmlElement) As System.Xml.XmlElement
            Dim inValue As ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest = New ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.DatenregistraturRequestBody()
            inValue.Body.doc = doc
            ' Casting Me to the interface dispatches to the explicit implementation above, so both
            ' call styles share one path to the channel.
            Dim retVal As ObvaVel.ServiceReferenceSandbox.DatenregistraturResponse = CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).Datenregistratur(inValue)
            Return retVal.Body.DatenregistraturResult
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart that returns the channel's task directly, without awaiting or
        ''' wrapping it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ServiceReferenceSandbox_DibtEnergieAusweisServiceSoap_DatenregistraturAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.DatenregistraturResponse) Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.DatenregistraturAsync
            Return MyBase.Channel.DatenregistraturAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous overload, this returns the task of the whole
        ''' DatenregistraturResponse, not the result element; callers read
        ''' Body.DatenregistraturResult themselves once the task completes.
        ''' </summary>
        Public Function DatenregistraturAsync(ByVal doc As System.Xml.XmlElement) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.DatenregistraturResponse)
            Dim inValue As ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest = New ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.DatenregistraturRequestBody()
            inValue.Body.doc = doc
            Return CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).DatenregistraturAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit implementation kept under the operation's own name. The plain-argument overload
        ''' of the same name differs only by parameter list, so overload resolution picks this one
        ''' whenever a ZusatzdatenErfassungRequest is passed.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ZusatzdatenErfassung(ByVal request As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest) As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungResponse Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.ZusatzdatenErfassung
            Return MyBase.Channel.ZusatzdatenErfassung(request)
        End Function
        
        ''' <summary>
        ''' Packs doc, ausweisnummer, username and passwort into a new body. This order puts the
        ''' document first and the credentials last, unlike the other operations, so positional
        ''' arguments must follow it. The three string parameters can be swapped with no compile
        ''' error.
        ''' </summary>
        Public Function ZusatzdatenErfassung(ByVal doc As System.Xml.XmlElement, ByVal ausweisnummer As String, ByVal username As String, ByVal passwort As String) As System.Xml.XmlElement
            Dim inValue As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest = New ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequestBody()
            inValue.Body.doc = doc
            inValue.Body.ausweisnummer = ausweisnummer
            inValue.Body.username = username
            inValue.Body.passwort = passwort
            Dim retVal As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungResponse = CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).ZusatzdatenErfassung(inValue)
            ' Returns only ZusatzdatenErfassungResult, an XmlElement, taken from the response
            ' body.
            Return retVal.Body.ZusatzdatenErfassungResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ZusatzdatenErfassungAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungResponse) Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.ZusatzdatenErfassungAsync
            Return MyBase.Channel.ZusatzdatenErfassungAsync(request)
        End Function
        
        ''' <summary>
        ''' Same packing as the synchronous overload, but returns the task of the full response; the
        ''' result element is at Body.ZusatzdatenErfassungResult.
        ''' </summary>
        Public Function ZusatzdatenErfassungAsync(ByVal doc As System.Xml.XmlElement, ByVal ausweisnummer As String, ByVal username As String, ByVal passwort As String) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungResponse)
            Dim inValue As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest = New ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequestBody()
            inValue.Body.doc = doc
            inValue.Body.ausweisnummer = ausweisnummer
            inValue.Body.username = username
            inValue.Body.passwort = passwort
            Return CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).ZusatzdatenErfassungAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Forwards a prebuilt RestkontingentRequest straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Restkontingent(ByVal request As ObvaVel.ServiceReferenceSandbox.RestkontingentRequest) As ObvaVel.ServiceReferenceSandbox.RestkontingentResponse Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.Restkontingent
            Return MyBase.Channel.Restkontingent(request)
        End Function
        
        ''' <summary>
        ''' Sends only the credentials and returns RestkontingentResult, an AntwortRestkontingent,
        ''' rather than the response wrapper.
        ''' </summary>
        Public Function Restkontingent(ByVal Username As String, ByVal Passwort As String) As ObvaVel.ServiceReferenceSandbox.AntwortRestkontingent
            Dim inValue As ObvaVel.ServiceReferenceSandbox.RestkontingentRequest = New ObvaVel.ServiceReferenceSandbox.RestkontingentRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.RestkontingentRequestBody()
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            Dim retVal As ObvaVel.ServiceReferenceSandbox.RestkontingentResponse = CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).Restkontingent(inValue)
            Return retVal.Body.RestkontingentResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function RestkontingentAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.RestkontingentRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.RestkontingentResponse) Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.RestkontingentAsync
            Return MyBase.Channel.RestkontingentAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the task of the whole RestkontingentResponse; the AntwortRestkontingent sits at
        ''' Body.RestkontingentResult once the task completes.
        ''' </summary>
        Public Function RestkontingentAsync(ByVal Username As String, ByVal Passwort As String) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.RestkontingentResponse)
            Dim inValue As ObvaVel.ServiceReferenceSandbox.RestkontingentRequest = New ObvaVel.ServiceReferenceSandbox.RestkontingentRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.RestkontingentRequestBody()
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            Return CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).RestkontingentAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Forwards a prebuilt OffeneKontrolldateienRequest to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function OffeneKontrolldateien(ByVal request As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest) As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienResponse Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.OffeneKontrolldateien
            Return MyBase.Channel.OffeneKontrolldateien(request)
        End Function
        
        ''' <summary>
        ''' Copies NurPersonenbezogeneAusweiseErmitteln into the body as given, alongside the
        ''' credentials, and unwraps OffeneKontrolldateienResult, an AntwortOffeneKontrolldateien.
        ''' </summary>
        Public Function OffeneKontrolldateien(ByVal Username As String, ByVal Passwort As String, ByVal NurPersonenbezogeneAusweiseErmitteln As Boolean) As ObvaVel.ServiceReferenceSandbox.AntwortOffeneKontrolldateien
            Dim inValue As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest = New ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequestBody()
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            inValue.Body.NurPersonenbezogeneAusweiseErmitteln = NurPersonenbezogeneAusweiseErmitteln
            Dim retVal As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienResponse = CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).OffeneKontrolldateien(inValue)
            Return retVal.Body.OffeneKontrolldateienResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function OffeneKontrolldateienAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienResponse) Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.OffeneKontrolldateienAsync
            Return MyBase.Channel.OffeneKontrolldateienAsync(request)
        End Function
        
        ''' <summary>
        ''' Asynchronous variant with the same three body fields; the caller unwraps
        ''' Body.OffeneKontrolldateienResult.
        ''' </summary>
        Public Function OffeneKontrolldateienAsync(ByVal Username As String, ByVal Passwort As String, ByVal NurPersonenbezogeneAusweiseErmitteln As Boolean) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienResponse)
            Dim inValue As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest = New ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequestBody()
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            inValue.Body.NurPersonenbezogeneAusweiseErmitteln = NurPersonenbezogeneAusweiseErmitteln
            Return CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).OffeneKontrolldateienAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Forwards a prebuilt KontrolldateiPruefenRequest; its body is the
        ''' KontrolldateiPruefenRequestBody class above, so any member left unset follows that
        ''' class's omission rules.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KontrolldateiPruefen(ByVal request As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest) As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenResponse Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.KontrolldateiPruefen
            Return MyBase.Channel.KontrolldateiPruefen(request)
        End Function
        
        ''' <summary>
        ''' Sets all six body members one by one instead of calling the body's full constructor,
        ''' with the same effect. A string or element left as Nothing is dropped from the message,
        ''' while both flags are always sent. Returns KontrolldateiPruefenResult, an
        ''' Evaluation_Result_List.
        ''' </summary>
        Public Function KontrolldateiPruefen(ByVal Username As String, ByVal Passwort As String, ByVal Ausweisnummer As String, ByVal Kontrolldatei As System.Xml.XmlElement, ByVal Schemapruefung As Boolean, ByVal Inhaltpruefung As Boolean) As ObvaVel.ServiceReferenceSandbox.Evaluation_Result_List
            Dim inValue As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest = New ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequestBody()
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            inValue.Body.Ausweisnummer = Ausweisnummer
            inValue.Body.Kontrolldatei = Kontrolldatei
            inValue.Body.Schemapruefung = Schemapruefung
            inValue.Body.Inhaltpruefung = Inhaltpruefung
            ' If the channel call throws, the exception leaves this method before the result is
            ' read from the response body.
            Dim retVal As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenResponse = CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).KontrolldateiPruefen(inValue)
            Return retVal.Body.KontrolldateiPruefenResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KontrolldateiPruefenAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenResponse) Implements ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap.KontrolldateiPruefenAsync
            Return MyBase.Channel.KontrolldateiPruefenAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same body as the synchronous overload but returns the task of the full
        ''' KontrolldateiPruefenResponse; the Evaluation_Result_List is at
        ''' Body.KontrolldateiPruefenResult.
        ''' </summary>
        Public Function KontrolldateiPruefenAsync(ByVal Username As String, ByVal Passwort As String, ByVal Ausweisnummer As String, ByVal Kontrolldatei As System.Xml.XmlElement, ByVal Schemapruefung As Boolean, ByVal Inhaltpruefung As Boolean) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenResponse)
            Dim inValue As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest = New ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest()
            inValue.Body = New ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequestBody()
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            inValue.Body.Ausweisnummer = Ausweisnummer
            inValue.Body.Kontrolldatei = Kontrolldatei
            inValue.Body.Schemapruefung = Schemapruefung
            inValue.Body.Inhaltpruefung = Inhaltpruefung
            Return CType(Me,ObvaVel.ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap).KontrolldateiPruefenAsync(inValue)
        End Function
    End Class
End Namespace
