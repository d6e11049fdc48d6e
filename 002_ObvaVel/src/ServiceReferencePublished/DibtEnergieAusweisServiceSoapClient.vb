Option Strict On
Option Explicit On


Namespace ServiceReferencePublished
    
    ''' <summary>
    ''' The DataContract namespace qualifies every element of this body, and the Order values 0 to 5
    ''' fix their sequence in the message. Changing either one changes the XML the service receives,
    ''' so both have to stay in step with the service's schema.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class KontrolldateiPruefenRequestBody
        
        ''' <summary>
        ''' With EmitDefaultValue false, a Nothing value leaves the element out of the message
        ''' instead of sending it as nil. Username, Passwort, Ausweisnummer and Kontrolldatei all
        ''' follow this rule.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Passwort As String
        
        ''' <summary>
        ''' Ausweisnummer sits between the credentials and the control file in the message. It is
        ''' sent as plain text, and its format is not checked on this side.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Ausweisnummer As String
        
        ''' <summary>
        ''' An XmlElement member is written into the body as markup rather than as escaped text, so
        ''' the control file arrives as a nested XML element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Kontrolldatei As System.Xml.XmlElement
        
        ''' <summary>
        ''' These two flags lack EmitDefaultValue false, so both are always sent, including when
        ''' False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Schemapruefung As Boolean
        
        ''' <summary>
        ''' Inhaltpruefung comes last in the order. As a Boolean it can never be Nothing, so its
        ''' element always carries either true or false.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Inhaltpruefung As Boolean
        
        ''' <summary>
        ''' Leaves every field at its default. The strings and Kontrolldatei are Nothing and so are
        ''' omitted from the message, and both check flags are False.
        ''' </summary>
        Public Sub New()
            ' Once a parameterized New exists, VB no longer supplies a parameterless one, so this
            ' constructor has to be declared explicitly to keep that form available.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Copies the arguments unchanged. Nothing is validated here.
        ''' </summary>
        Public Sub New(ByVal Username As String, ByVal Passwort As String, ByVal Ausweisnummer As String, ByVal Kontrolldatei As System.Xml.XmlElement, ByVal Schemapruefung As Boolean, ByVal Inhaltpruefung As Boolean)
            MyBase.New
            ' The parameters share the field names, and VB names ignore case, so Me is what makes
            ' each left side the field. Without it, each line would assign the parameter to itself
            ' and leave the field at its default.
            Me.Username = Username
            Me.Passwort = Passwort
            Me.Ausweisnummer = Ausweisnummer
            Me.Kontrolldatei = Kontrolldatei
            Me.Schemapruefung = Schemapruefung
            Me.Inhaltpruefung = Inhaltpruefung
        End Sub
    End Class
    
    ''' <summary>
    ''' Each contract operation appears as a pair. One is an interface member that hands a wrapped
    ''' request straight to the channel. The other is a public overload that builds that wrapper
    ''' from plain arguments and calls through the interface; the synchronous ones also unwrap the
    ''' result. Every call goes through MyBase.Channel, the one proxy the ClientBase keeps for this
    ''' instance, so a fault on one call affects later calls on the same instance.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DibtEnergieAusweisServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap)
        Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap
        
        ''' <summary>
        ''' Without a name, the endpoint comes from configuration. Construction fails when
        ''' configuration holds no endpoint, or more than one, for this contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' endpointConfigurationName selects a named client endpoint in the configuration file.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' remoteAddress replaces the configured address but keeps the configured binding.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Takes a ready EndpointAddress, whereas the String overload parses its text into one. A
        ''' malformed address string therefore fails at construction in that overload, not here.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Binding and address are both given in code, so no endpoint configuration is read.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This member has a different name from the public Datenregistratur overload, so both can
        ''' exist. It is reached only through the interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceReferencePublished_DibtEnergieAusweisServiceSoap_Datenregistratur(ByVal request As ObvaVel.ServiceReferencePublished.DatenregistraturRequest) As ObvaVel.ServiceReferencePublished.DatenregistraturResponse Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.Datenregistratur
            ' A failed call on the channel faults it. After that, this client instance cannot
            ' serve further calls and has to be aborted and replaced.
            Return MyBase.Channel.Datenregistratur(request)
        End Function
        
        ''' <summary>
        ''' Datenregistratur is the one operation sent without credentials; only the document goes
        ''' into the body. The result is read from Body.DatenregistraturResult, so the response is
        ''' expected to carry a body.
        ''' </summary>
        Public Function Datenregistratur(ByVal doc As System.Xml.XmlElement) As System.Xml.XmlElement
            ' The request wrapper and its body are both created fresh on each call, so nothing
            ' from an earlier request carries over.
            Dim inValue As ObvaVel.ServiceReferencePublished.DatenregistraturRequest = New ObvaVel.ServiceReferencePublished.DatenregistraturRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.DatenregistraturRequestBody
            inValue.Body.doc = doc
            ' The cast dispatches through the contract interface, which reaches the
            ' wrapped-message member whatever its name is.
            Dim retVal As ObvaVel.ServiceReferencePublished.DatenregistraturResponse = CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).Datenregistratur(inValue)
            Return retVal.Body.DatenregistraturResult
        End Function
        
        ''' <summary>
        ''' The channel's task is returned as it is, without awaiting, so the caller sees the
        ''' outcome of the exchange, results and errors alike, when it awaits the task.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ServiceReferencePublished_DibtEnergieAusweisServiceSoap_DatenregistraturAsync(ByVal request As ObvaVel.ServiceReferencePublished.DatenregistraturRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.DatenregistraturResponse) Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.DatenregistraturAsync
            Return MyBase.Channel.DatenregistraturAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike Datenregistratur, this returns the response wrapper. Read
        ''' Body.DatenregistraturResult after awaiting.
        ''' </summary>
        Public Function DatenregistraturAsync(ByVal doc As System.Xml.XmlElement) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.DatenregistraturResponse)
            ' Builds the same wrapper as the synchronous Datenregistratur; only the dispatch and
            ' the return type differ.
            Dim inValue As ObvaVel.ServiceReferencePublished.DatenregistraturRequest = New ObvaVel.ServiceReferencePublished.DatenregistraturRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.DatenregistraturRequestBody
            inValue.Body.doc = doc
            ' The awaited task yields a DatenregistraturResponse, and unwrapping it is left to the
            ' caller.
            Return CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).DatenregistraturAsync(inValue)
        End Function
        
        ''' <summary>
        ''' This member has the same name as the public overload below. The two are told apart only
        ''' by their parameter lists: one wrapper against four separate values.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ZusatzdatenErfassung(ByVal request As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest) As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungResponse Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.ZusatzdatenErfassung
            ' The wrapper is forwarded unchanged, and the synchronous call blocks the calling
            ' thread until a response or a fault arrives.
            Return MyBase.Channel.ZusatzdatenErfassung(request)
        End Function
        
        ''' <summary>
        ''' Credentials travel in the message body on each call; the client does not hold them.
        ''' Every operation except Datenregistratur takes them as parameters.
        ''' </summary>
        Public Function ZusatzdatenErfassung(ByVal doc As System.Xml.XmlElement, ByVal ausweisnummer As String, ByVal username As String, ByVal passwort As String) As System.Xml.XmlElement
            ' The parameter order here is doc, ausweisnummer, username, passwort, while
            ' Restkontingent, OffeneKontrolldateien and KontrolldateiPruefen take Username and
            ' Passwort first. The three strings share one type, so swapping them at a call site
            ' still compiles and only shows up at the service.
            Dim inValue As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest = New ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequestBody
            inValue.Body.doc = doc
            inValue.Body.ausweisnummer = ausweisnummer
            inValue.Body.username = username
            inValue.Body.passwort = passwort
            ' Calling through the contract interface reaches the wrapper-taking member, which
            ' forwards to the channel. The XmlElement result is then taken from the response body.
            Dim retVal As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungResponse = CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).ZusatzdatenErfassung(inValue)
            Return retVal.Body.ZusatzdatenErfassungResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ZusatzdatenErfassungAsync(ByVal request As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungResponse) Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.ZusatzdatenErfassungAsync
            Return MyBase.Channel.ZusatzdatenErfassungAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response wrapper, not the XmlElement that the synchronous overload returns.
        ''' </summary>
        Public Function ZusatzdatenErfassungAsync(ByVal doc As System.Xml.XmlElement, ByVal ausweisnummer As String, ByVal username As String, ByVal passwort As String) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungResponse)
            ' Fills the body exactly as the synchronous ZusatzdatenErfassung does, so a field
            ' added to one has to be added to the other.
            Dim inValue As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest = New ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequestBody
            inValue.Body.doc = doc
            inValue.Body.ausweisnummer = ausweisnummer
            inValue.Body.username = username
            inValue.Body.passwort = passwort
            Return CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).ZusatzdatenErfassungAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Overloaded by name like ZusatzdatenErfassung; the RestkontingentRequest parameter
        ''' separates it from the two-string public form.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Restkontingent(ByVal request As ObvaVel.ServiceReferencePublished.RestkontingentRequest) As ObvaVel.ServiceReferencePublished.RestkontingentResponse Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.Restkontingent
            Return MyBase.Channel.Restkontingent(request)
        End Function
        
        ''' <summary>
        ''' Needs only the credentials. The result is a typed AntwortRestkontingent rather than an
        ''' XmlElement, so its shape comes from a data contract instead of raw markup.
        ''' </summary>
        Public Function Restkontingent(ByVal Username As String, ByVal Passwort As String) As ObvaVel.ServiceReferencePublished.AntwortRestkontingent
            Dim inValue As ObvaVel.ServiceReferencePublished.RestkontingentRequest = New ObvaVel.ServiceReferencePublished.RestkontingentRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.RestkontingentRequestBody
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            ' This follows the same path as the other synchronous overloads: the interface member,
            ' then the channel, then the result field of the response body.
            Dim retVal As ObvaVel.ServiceReferencePublished.RestkontingentResponse = CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).Restkontingent(inValue)
            Return retVal.Body.RestkontingentResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function RestkontingentAsync(ByVal request As ObvaVel.ServiceReferencePublished.RestkontingentRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.RestkontingentResponse) Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.RestkontingentAsync
            Return MyBase.Channel.RestkontingentAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response wrapper. Body.RestkontingentResult holds the AntwortRestkontingent
        ''' that the synchronous overload returns directly.
        ''' </summary>
        Public Function RestkontingentAsync(ByVal Username As String, ByVal Passwort As String) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.RestkontingentResponse)
            ' Both credentials are copied into a new body on every call; the client keeps nothing
            ' between calls.
            Dim inValue As ObvaVel.ServiceReferencePublished.RestkontingentRequest = New ObvaVel.ServiceReferencePublished.RestkontingentRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.RestkontingentRequestBody
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            Return CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).RestkontingentAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Receives the wrapped request with both credentials and the flag already in its body.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OffeneKontrolldateien(ByVal request As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest) As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienResponse Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.OffeneKontrolldateien
            Return MyBase.Channel.OffeneKontrolldateien(request)
        End Function
        
        ''' <summary>
        ''' The flag is passed through unchanged. Which files count as personenbezogen is decided by
        ''' the service.
        ''' </summary>
        Public Function OffeneKontrolldateien(ByVal Username As String, ByVal Passwort As String, ByVal NurPersonenbezogeneAusweiseErmitteln As Boolean) As ObvaVel.ServiceReferencePublished.AntwortOffeneKontrolldateien
            ' The credentials and the flag make up the whole request; no document is sent with
            ' this operation.
            Dim inValue As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest = New ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequestBody
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            ' A Boolean cannot be left unset, so False here is a real value sent to the service,
            ' not an absent one.
            inValue.Body.NurPersonenbezogeneAusweiseErmitteln = NurPersonenbezogeneAusweiseErmitteln
            Dim retVal As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienResponse = CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).OffeneKontrolldateien(inValue)
            ' Returns the typed AntwortOffeneKontrolldateien taken from the response body.
            Return retVal.Body.OffeneKontrolldateienResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OffeneKontrolldateienAsync(ByVal request As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.OffeneKontrolldateienResponse) Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.OffeneKontrolldateienAsync
            Return MyBase.Channel.OffeneKontrolldateienAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response wrapper. Read Body.OffeneKontrolldateienResult after awaiting.
        ''' </summary>
        Public Function OffeneKontrolldateienAsync(ByVal Username As String, ByVal Passwort As String, ByVal NurPersonenbezogeneAusweiseErmitteln As Boolean) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.OffeneKontrolldateienResponse)
            ' Mirrors the synchronous overload field for field, so both forms send identical
            ' bodies for the same arguments.
            Dim inValue As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest = New ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequestBody
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            inValue.Body.NurPersonenbezogeneAusweiseErmitteln = NurPersonenbezogeneAusweiseErmitteln
            Return CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).OffeneKontrolldateienAsync(inValue)
        End Function
        
        ''' <summary>
        ''' This is the wrapped-message member that the public KontrolldateiPruefen reaches through
        ''' the interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function KontrolldateiPruefen(ByVal request As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest) As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenResponse Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.KontrolldateiPruefen
            Return MyBase.Channel.KontrolldateiPruefen(request)
        End Function
        
        ''' <summary>
        ''' Schemapruefung and Inhaltpruefung are sent as given, even when both are False. What the
        ''' service does with that combination is decided on its side.
        ''' </summary>
        Public Function KontrolldateiPruefen(ByVal Username As String, ByVal Passwort As String, ByVal Ausweisnummer As String, ByVal Kontrolldatei As System.Xml.XmlElement, ByVal Schemapruefung As Boolean, ByVal Inhaltpruefung As Boolean) As ObvaVel.ServiceReferencePublished.Evaluation_Result_List
            ' Fills all six fields of the KontrolldateiPruefenRequestBody defined above. The
            ' arguments come in the same sequence as that body's Order values 0 to 5.
            Dim inValue As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest = New ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequestBody
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            inValue.Body.Ausweisnummer = Ausweisnummer
            inValue.Body.Kontrolldatei = Kontrolldatei
            inValue.Body.Schemapruefung = Schemapruefung
            inValue.Body.Inhaltpruefung = Inhaltpruefung
            ' The result is an Evaluation_Result_List taken from the response body.
            Dim retVal As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenResponse = CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).KontrolldateiPruefen(inValue)
            Return retVal.Body.KontrolldateiPruefenResult
        End Function
        
        ''' <summary>
        ''' Returns the channel's pending task. The response wrapper it yields holds the evaluation
        ''' list.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function KontrolldateiPruefenAsync(ByVal request As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.KontrolldateiPruefenResponse) Implements ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap.KontrolldateiPruefenAsync
            Return MyBase.Channel.KontrolldateiPruefenAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response wrapper. Read Body.KontrolldateiPruefenResult after awaiting.
        ''' </summary>
        Public Function KontrolldateiPruefenAsync(ByVal Username As String, ByVal Passwort As String, ByVal Ausweisnummer As String, ByVal Kontrolldatei As System.Xml.XmlElement, ByVal Schemapruefung As Boolean, ByVal Inhaltpruefung As Boolean) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.KontrolldateiPruefenResponse)
            ' Builds the same six-field body as the synchronous KontrolldateiPruefen, field by
            ' field in the same order.
            Dim inValue As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest = New ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest
            inValue.Body = New ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequestBody
            inValue.Body.Username = Username
            inValue.Body.Passwort = Passwort
            inValue.Body.Ausweisnummer = Ausweisnummer
            inValue.Body.Kontrolldatei = Kontrolldatei
            inValue.Body.Schemapruefung = Schemapruefung
            inValue.Body.Inhaltpruefung = Inhaltpruefung
            Return CType(Me,ObvaVel.ServiceReferencePublished.DibtEnergieAusweisServiceSoap).KontrolldateiPruefenAsync(inValue)
        End Function
    End Class
End Namespace
