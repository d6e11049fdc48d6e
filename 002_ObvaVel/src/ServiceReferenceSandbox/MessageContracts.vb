Option Strict On
Option Explicit On


Namespace ServiceReferenceSandbox
    
    ''' <summary>
    ''' Sandbox counterpart of the Published Datenregistratur message, with the same element names
    ''' and namespace, so both clients put identical XML on the wire. Being a separate class, an
    ''' instance cannot be handed to the Published client or mixed with its types.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class DatenregistraturRequest
        
        ''' <summary>
        ''' The bracketed [Order] is the same named argument as Order. With a single body member it
        ''' only keeps Datenregistratur as the one element of the SOAP body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="Datenregistratur", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.DatenregistraturRequestBody
    End Class
    
    ''' <summary>
    ''' Members of this data contract become children of the Datenregistratur element, each
    ''' qualified with the service namespace given here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class DatenregistraturRequestBody
        
        ''' <summary>
        ''' The registration XML is passed as an XmlElement, so no schema is imposed on it by this
        ''' class. A Nothing value is skipped entirely because of EmitDefaultValue false.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public doc As System.Xml.XmlElement
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class DatenregistraturResponse
        
        ''' <summary>
        ''' The reply must arrive as DatenregistraturResponse in this namespace to fill Body. An
        ''' answer under another name leaves Body empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="DatenregistraturResponse", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.DatenregistraturResponseBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class DatenregistraturResponseBody
        
        ''' <summary>
        ''' Kept as XmlElement, so the answer's structure is not checked on receipt. A reply with
        ''' Fehler and no Registriernummer deserializes just as well and has to be inspected by the
        ''' caller.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public DatenregistraturResult As System.Xml.XmlElement
    End Class
    
    ''' <summary>
    ''' Unwrapped message for ZusatzdatenErfassung, the Sandbox client's version of the capture
    ''' call.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class ZusatzdatenErfassungRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ZusatzdatenErfassung", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequestBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class ZusatzdatenErfassungRequestBody
        
        ''' <summary>
        ''' The Kontrolldatei itself, for instance the root of Kontrolldatei.xml with its
        ''' Registriernummer set to the issued number.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public doc As System.Xml.XmlElement
        
        ''' <summary>
        ''' Order 1 places ausweisnummer right after doc. A new member without Order would be
        ''' written before doc, and equal Order values fall back to alphabetical sequence, so
        ''' additions need an explicit higher Order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=1)>  _
        Public ausweisnummer As String
        
        ''' <summary>
        ''' username and passwort close the sequence in lower case. The Restkontingent and
        ''' OffeneKontrolldateien bodies use capitalised names, and each element follows its field
        ''' name letter for letter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=2)>  _
        Public username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=3)>  _
        Public passwort As String
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class ZusatzdatenErfassungResponse
        
        ''' <summary>
        ''' ZusatzdatenErfassungResponse is the element expected in the reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ZusatzdatenErfassungResponse", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungResponseBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class ZusatzdatenErfassungResponseBody
        
        ''' <summary>
        ''' The capture answer as plain XML, with a Status child that the tests expect to read
        ''' erfasst.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public ZusatzdatenErfassungResult As System.Xml.XmlElement
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class RestkontingentRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="Restkontingent", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.RestkontingentRequestBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class RestkontingentRequestBody
        
        ''' <summary>
        ''' Username at Order 0 and Passwort at Order 1. With EmitDefaultValue false, a Nothing
        ''' value is simply missing from the request rather than sent as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public Username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=1)>  _
        Public Passwort As String
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class RestkontingentResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="RestkontingentResponse", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.RestkontingentResponseBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class RestkontingentResponseBody
        
        ''' <summary>
        ''' AntwortRestkontingent of the Sandbox namespace is a different type from the Published
        ''' one, even though both expose Kontingent and Fehler.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public RestkontingentResult As ObvaVel.ServiceReferenceSandbox.AntwortRestkontingent
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class OffeneKontrolldateienRequest
        
        ''' <summary>
        ''' Request element OffeneKontrolldateien with credentials and the filter flag.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OffeneKontrolldateien", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequestBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class OffeneKontrolldateienRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public Username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=1)>  _
        Public Passwort As String
        
        ''' <summary>
        ''' This Boolean lacks EmitDefaultValue false, so False is sent explicitly; with that
        ''' setting a False flag would be dropped and no element written at all. When mueller and
        ''' meier each hold one number in the same account, True returns one entry and False two.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute([Order]:=2)>  _
        Public NurPersonenbezogeneAusweiseErmitteln As Boolean
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class OffeneKontrolldateienResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OffeneKontrolldateienResponse", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienResponseBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class OffeneKontrolldateienResponseBody
        
        ''' <summary>
        ''' List of open numbers, each with Registriernummer, Aussteller and NummerErzeugtAm, the
        ''' fields Beispiel prints per entry.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public OffeneKontrolldateienResult As ObvaVel.ServiceReferenceSandbox.AntwortOffeneKontrolldateien
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class KontrolldateiPruefenRequest
        
        ''' <summary>
        ''' KontrolldateiPruefen is the call the Sandbox client is used for in Beispiel and in the
        ''' tests.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="KontrolldateiPruefen", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequestBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class KontrolldateiPruefenResponse
        
        ''' <summary>
        ''' Reply element KontrolldateiPruefenResponse, read the same unwrapped way.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="KontrolldateiPruefenResponse", [Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", [Order]:=0)>  _
        Public Body As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenResponseBody
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService")>  _
    Public Class KontrolldateiPruefenResponseBody
        
        ''' <summary>
        ''' Evaluation_Result_List of the Sandbox namespace. Per the tests, Errors_detected is True
        ''' for Kontrolldatei_fehlerhaft.xml, with an Error entry on a path ending in
        ''' /Registriernummer, and False for the correct file carrying the issued number.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, [Order]:=0)>  _
        Public KontrolldateiPruefenResult As ObvaVel.ServiceReferenceSandbox.Evaluation_Result_List
    End Class
End Namespace
