' Declares a second WCF client contract with the same five SOAP operations, Actions and service
' namespace as ServiceReferencePublished. It differs only in its .NET namespace, its message
' classes and its ConfigurationName. Calls flow as in that interface: a proxy sends the request
' object under the attribute's Action and returns the response object. Which service address is
' used depends only on the endpoint that configuration binds to this ConfigurationName.
Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.ServiceModel
Imports System.Threading.Tasks


Namespace ServiceReferenceSandbox
    
    ''' <summary>
    ''' ConfigurationName "ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap" must match a
    ''' client endpoint's contract attribute. That lets configuration give this interface an address
    ''' of its own while the wire contract stays the same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService", ConfigurationName:="ServiceReferenceSandbox.DibtEnergieAusweisServiceSoap")>  _
    Public Interface DibtEnergieAusweisServiceSoap
        
        ''' <summary>
        ''' The two string halves join into the service namespace plus "/Datenregistratur". They
        ''' must stay equal to the ServiceReferencePublished Action, or the same service operation
        ''' is no longer reached.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Datenre"& _ 
            "gistratur", ReplyAction:="*")>  _
        Function Datenregistratur(ByVal request As ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest) As ObvaVel.ServiceReferenceSandbox.DatenregistraturResponse
        
        ''' <summary>
        ''' The Async name suffix and the matching Action let WCF pair this method with
        ''' Datenregistratur as one operation. Callers can Await it instead of blocking.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Datenre"& _ 
            "gistratur", ReplyAction:="*")>  _
        Function DatenregistraturAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.DatenregistraturRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.DatenregistraturResponse)
        
        ''' <summary>
        ''' ReplyAction "*" makes the client accept any reply Action. A response is then matched
        ''' only by the request it answers, not by its header.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Zusatzda"& _ 
            "tenErfassung", ReplyAction:="*")>  _
        Function ZusatzdatenErfassung(ByVal request As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest) As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Zusatzda"& _ 
            "tenErfassung", ReplyAction:="*")>  _
        Function ZusatzdatenErfassungAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.ZusatzdatenErfassungResponse)
        
        ''' <summary>
        ''' Each parameter and return type is qualified with ObvaVel.ServiceReferenceSandbox. Code
        ''' that switches between the two references must therefore build its request objects from
        ''' the matching namespace.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Restkont"& _ 
            "ingent", ReplyAction:="*")>  _
        Function Restkontingent(ByVal request As ObvaVel.ServiceReferenceSandbox.RestkontingentRequest) As ObvaVel.ServiceReferenceSandbox.RestkontingentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Restkont"& _ 
            "ingent", ReplyAction:="*")>  _
        Function RestkontingentAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.RestkontingentRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.RestkontingentResponse)
        
        ''' <summary>
        ''' The joined Action ends in "/OffeneKontrolldateien". It is kept identical for the
        ''' blocking and Task forms that follow.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Offene"& _ 
            "Kontrolldateien", ReplyAction:="*")>  _
        Function OffeneKontrolldateien(ByVal request As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest) As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Offene"& _ 
            "Kontrolldateien", ReplyAction:="*")>  _
        Function OffeneKontrolldateienAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.OffeneKontrolldateienResponse)
        
        ''' <summary>
        ''' Both KontrolldateiPruefen methods keep the "/KontrolldateiPruefen" Action. Altering only
        ''' one makes WCF throw when the contract is loaded.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Kontrol"& _ 
            "ldateiPruefen", ReplyAction:="*")>  _
        Function KontrolldateiPruefen(ByVal request As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest) As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenResponse
        
        ''' <summary>
        ''' Awaiting the returned Task gives the KontrolldateiPruefenResponse, or throws the fault
        ''' or communication error from the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://energieausweis.dibt.de/WebServiceEnergie/DibtEnergieAusweisService/Kontrol"& _ 
            "ldateiPruefen", ReplyAction:="*")>  _
        Function KontrolldateiPruefenAsync(ByVal request As ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenRequest) As System.Threading.Tasks.Task(Of ObvaVel.ServiceReferenceSandbox.KontrolldateiPruefenResponse)
    End Interface
End Namespace
