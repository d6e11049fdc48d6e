' Declares the client-side WCF contract for a SOAP service with five operations, each offered once
' as a blocking call and once as a Task-returning call. A client proxy or channel built on this
' interface turns each method call into a SOAP request whose Action header is the attribute
' string. It sends the request object and hands back the deserialized response object. The
' interface holds no state, and WCF finds its endpoint in configuration through ConfigurationName.
Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.ServiceModel
Imports System.Threading.Tasks


Namespace ServiceReferencePublished
    
    ''' <summary>
    ''' The contract Namespace becomes the XML namespace of the messages. ConfigurationName must
    ''' equal the contract attribute of a client endpoint in the application configuration, or
    ''' creating the proxy finds no endpoint. The interface in ServiceReferenceSandbox uses the same
    ''' service namespace with a different ConfigurationName.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", ConfigurationName:="ServiceReferencePublished.DibtEnergieAusweisServiceSoap")>  _
    Public Interface DibtEnergieAusweisServiceSoap
        
        ''' <summary>
        ''' The Action string is split with &amp; _ only for length, and the joined value is the
        ''' service namespace plus "/Datenregistratur". The service dispatches on this value, so a
        ''' typo in either half breaks the call. ReplyAction "*" accepts a reply carrying any Action
        ''' header.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Datenre"& _ 
            "gistratur", ReplyAction:="*")>  _
        Function Datenregistratur(ByVal request As ObvaVel.ServiceReferencePublished.DatenregistraturRequest) As ObvaVel.ServiceReferencePublished.DatenregistraturResponse
        
        ''' <summary>
        ''' This has the same Action as Datenregistratur, so WCF treats the pair as one operation
        ''' and sends the same message whichever method is called. Awaiting the Task yields the
        ''' response or throws the communication error.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Datenre"& _ 
            "gistratur", ReplyAction:="*")>  _
        Function DatenregistraturAsync(ByVal request As ObvaVel.ServiceReferencePublished.DatenregistraturRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.DatenregistraturResponse)
        
        ''' <summary>
        ''' Both methods of a pair must keep identical Action strings. Changing only one makes WCF
        ''' reject the contract when the channel is built.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Zusatzda"& _ 
            "tenErfassung", ReplyAction:="*")>  _
        Function ZusatzdatenErfassung(ByVal request As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest) As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Zusatzda"& _ 
            "tenErfassung", ReplyAction:="*")>  _
        Function ZusatzdatenErfassungAsync(ByVal request As ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.ZusatzdatenErfassungResponse)
        
        ''' <summary>
        ''' The parameter and return types come from this namespace. Objects from the matching
        ''' classes of the sandbox reference cannot be passed here, because Option Strict allows no
        ''' implicit conversion.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Restkont"& _ 
            "ingent", ReplyAction:="*")>  _
        Function Restkontingent(ByVal request As ObvaVel.ServiceReferencePublished.RestkontingentRequest) As ObvaVel.ServiceReferencePublished.RestkontingentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Restkont"& _ 
            "ingent", ReplyAction:="*")>  _
        Function RestkontingentAsync(ByVal request As ObvaVel.ServiceReferencePublished.RestkontingentRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.RestkontingentResponse)
        
        ''' <summary>
        ''' Fully qualified ObvaVel.ServiceReferencePublished names tie these signatures to this
        ''' reference's message classes. Renaming the root namespace ObvaVel makes them stop
        ''' resolving.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Offene"& _ 
            "Kontrolldateien", ReplyAction:="*")>  _
        Function OffeneKontrolldateien(ByVal request As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest) As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Offene"& _ 
            "Kontrolldateien", ReplyAction:="*")>  _
        Function OffeneKontrolldateienAsync(ByVal request As ObvaVel.ServiceReferencePublished.OffeneKontrolldateienRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.OffeneKontrolldateienResponse)
        
        ''' <summary>
        ''' The joined Action ends in "/KontrolldateiPruefen". Like every operation here, the
        ''' blocking version ties up the calling thread until the reply arrives or the binding times
        ''' out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Kontrol"& _ 
            "ldateiPruefen", ReplyAction:="*")>  _
        Function KontrolldateiPruefen(ByVal request As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest) As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenResponse
        
        ''' <summary>
        ''' This Task-based form suits UI or server code that must not block. It carries the same
        ''' Action, so it shares the operation with KontrolldateiPruefen.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Kontrol"& _ 
            "ldateiPruefen", ReplyAction:="*")>  _
        Function KontrolldateiPruefenAsync(ByVal request As ObvaVel.ServiceReferencePublished.KontrolldateiPruefenRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferencePublished.KontrolldateiPruefenResponse)
    End Interface
End Namespace
