using System.Xml.Serialization;
using System.IO;
using System;
using System.Runtime.InteropServices;
using System.Resources;

namespace BeldeRen
{
    /// <summary>
    /// Implementierung der Klasse IBeldeRen.
    /// Kapselt die Berechnungs-Engine.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class KernelNavigator2011 : IQuavoNix, IBeldeRenBase
    {

        /// <summary>
        /// Steuerung der Berechnung.
        /// </summary>
        private P1NavigatorCalulationControl theP1NavigatorCalculationControl;
        /// <summary>
        /// intern verwendetes Hilfobjekt fuer allgemeine uebergreifende Variablen.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces = new AdditionalInterfaces();

        /// <summary>
        /// intern verwendetes Hilfobjekt fuer die Rechenmodule.
        /// </summary>
        internal CalculatorsInterfaces theCalculatorsInterfaces = new CalculatorsInterfaces();



        private DIN13370ForEvdaNia.DIN13370ForKernel dINR13370ForKernel = new DIN13370ForEvdaNia.DIN13370ForKernel();

        /// <summary>
        /// Konstruktor fuer Klasse KernelNavigator2011.
        /// </summary>
        public KernelNavigator2011()
        {
            this.theAdditionalInterfaces.theEvents = new DIN18599DataModel.DIN18599EventHandling.EventHandling();
            this.theAdditionalInterfaces.theIIO = new DIN18599DataModel.DIN18599IO.IO(this.theAdditionalInterfaces);
            this.theAdditionalInterfaces.theMethodParameters = new DIN18599DataModel.DIN18599MethodParameters.MethodParameters(this.theAdditionalInterfaces);
            this.theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DIN18599DataModel.SimplifiedDistribution.DistributeCEsFromBuildingToZone();

            DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures _dbaseObject = null;
            using (Stream _readStream = new MemoryStream(QuavoNix.Properties.Resources.DataBase2011DAT))
			{
                _dbaseObject = this.theAdditionalInterfaces.theIIO.ReadObjectFromStream(_readStream, true) as DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures;
            }                      

            if (_dbaseObject == null)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError((short)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.DataBase_Error_0002, "DataBase_Error_0002", "Could not read database object. Please check.", true);
            }
            
            this.theAdditionalInterfaces.theMethodParameters.SetDataBaseobject(_dbaseObject);
           

                theCalculatorsInterfaces.CalculatorP1 = new QuavoNix.P1Calculator2011.P1Calc2011(this.theAdditionalInterfaces, theCalculatorsInterfaces);
                theCalculatorsInterfaces.CalculatorP2 = new DIN18599P2Calculator.P2Calc2011(this.theAdditionalInterfaces, theCalculatorsInterfaces);
                theCalculatorsInterfaces.CalculatorP3 = new QuavoNix.P3Calculator2011.P3Calc2011(this.theAdditionalInterfaces);
                theCalculatorsInterfaces.CalculatorP4 = new QuavoNix.P4Calculator2011.P4Calc2011(this.theAdditionalInterfaces);
                theCalculatorsInterfaces.CalculatorP58 = new QuavoNix.P58Calculator2011.P58Calc2011(this.theAdditionalInterfaces);

                theCalculatorsInterfaces.CalculatorP7 = new QuavoNix.P7Calculator2011.P7Calc2011(this.theAdditionalInterfaces);
                theCalculatorsInterfaces.CalculatorP9 = theCalculatorsInterfaces.CalculatorP58.m_CalculatorP9 = new QuavoNix.P9Calculator2011.P9Calc2011(this.theAdditionalInterfaces);

                theP1NavigatorCalculationControl = new P1NavigatorCalulationControl(this.theAdditionalInterfaces, this.theCalculatorsInterfaces);
            

            dINR13370ForKernel.AdviseMethodParameters(this.theAdditionalInterfaces, this.theCalculatorsInterfaces);
                        
        }




        /// <summary>
        /// Berechnung nach der DIN V 18599-2 mit verschiedenen Vorauswahlen
        /// </summary>
        /// <param name="pCalculationData">Das Gebaeude</param>       
        /// <returns>Iteration</returns>
        public short CalculateForDIN18599Ver2011(DIN18599DataModel.P0GeneralModel.DIN18599Building pCalculationData)
        {
            if (pCalculationData == null)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError((short)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001", false);
                }
                return -1;
            }
            UpdateDataBaseAndReferences(pCalculationData);
            return this.theP1NavigatorCalculationControl.RunTheFullCalculation(pCalculationData, false, false, false, "DINV18599Ver2011", false);
        }


        /// <summary>
        /// Setzt eine Grenze fuer die Anzahl der Iterationen. Wennden Wert 0 vorgegeben wird, ist die Anzahl der Iterationen unbegrenzt.
        /// </summary>
        public void SetMaxNumberIterations(short sNum)
        {
            this.theP1NavigatorCalculationControl.sMaxNumberIterations = sNum;
        }


        #region Public Access

#if !comAPIAccess
        /// <summary>
        /// Gibt das AdditionalInterfaces - Objekt zurück
        /// </summary>
        /// <returns>AdditionalInterfaces - Objekt</returns>
        public AdditionalInterfaces GetAdditionalInterfaces()
        {
            return this.theAdditionalInterfaces;
        }

        /// <summary>
        /// Gibt das CalculatorsInterfaces - Objekt zurück
        /// </summary>
        /// <returns>CalculatorsInterfaces - Objekt</returns>
        public object GetCalculatorsInterfaces()
        {
            return this.theCalculatorsInterfaces;
        }

        /// <summary>
        /// Gibt das EventHandling - Objekt zurück
        /// </summary>
        /// <returns>EventHandling - Objekt</returns>
        public DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling()
        {
            return this.theAdditionalInterfaces.theEvents;
        }

        /// <summary>
        /// Ersetzt das Eventhandling in der Engine
        /// </summary>
        /// <param name="pEventHandling">Referenz auf neuen EventHandler</param>
        public void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error.
            this.theAdditionalInterfaces.theEvents = DIN18599DataModel.DIN18599EventHandling.EventHandling.ForHost(pEventHandling);
        }

        /// <summary>
        /// Gibt das Objekt für die Einlesefunktionen zurück.
        /// </summary>
        /// <returns></returns>
        public DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters()
        {
            return this.theAdditionalInterfaces.theMethodParameters;
        }



		/// <summary>
		/// Gibt das IO-Objekt zurueck.
		/// </summary>
		/// <returns></returns>
		public DIN18599DataModel.DIN18599IO.IO GetIO()
		{
			return theAdditionalInterfaces.theIIO;
		}
        #endif
        
        #endregion //Public Access

        /// <summary>
        /// returns the kernel version as string
        /// </summary>
        /// <returns></returns>
        public string GetKernelVersion()
        {

            string _ret = "evdania for DIN V 18599\r\n" +
                "Example Research Institute\r\n" +
                "Copyright: 2006\r\n";

            _ret += "Version: " + GetType().Assembly.GetName().Version?.ToString();

            return _ret;

        }

        /// <summary>
        /// Beenden der Engine (ohne Funktion)
        /// </summary>
        public void ExitEngine()
        {

        }

        /// <summary>
        /// Berechnung des U-Wertes nach DIN 13370
        /// </summary>
        public short CalculateHeatTransferToGroundDIN13370(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if (pBuilding.AdditionalInterfaces == null)
            {
                pBuilding.AdditionalInterfaces = theAdditionalInterfaces;
            }
            return dINR13370ForKernel.CalculateHeatTransferToGroundDIN13370(pBuilding, false);
        }

        #region Building and object handling

        /// <summary>
        /// erzeugt ein Gebaeude
        /// </summary>
        /// <returns></returns>
        public DIN18599DataModel.P0GeneralModel.DIN18599Building NewBuilding()
        {
            return new DIN18599DataModel.P0GeneralModel.DIN18599Building(this.theAdditionalInterfaces);
        }

        /// <summary>
        /// erzeugt ein Gebaeude
        /// </summary>
        /// <returns></returns>
        public DIN18599DataModel.P0GeneralModel.DIN18599Building NewBuilding(string pID, string pName)
        {
            return new DIN18599DataModel.P0GeneralModel.DIN18599Building(pID, pName, this.theAdditionalInterfaces);
        }
        #endregion

        #region Nachweisfuehrung

        /// <summary>
        /// Berechnung des Primaerenergiefaktors
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pESrc"></param>
        /// <returns></returns>
        public float GetPrimaryEnergyFactor(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc, DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)                
        {
            if (pESrc == null)
            { return 0f; }

            if (pBuilding == null)
            {
                return pESrc.ff_p_notRenewable;
            }
            else
            {                
                return this.theCalculatorsInterfaces.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor);
            }
        }

        /// <summary>
        /// Liefert den CO2 - Emissionsfaktor zurueck
        /// </summary>
        /// <param name="pESrc">pES</param>
        /// <returns>CO2 - Emissionsfaktor</returns>
        public float GetCO2EmissionFactor(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc)
        {
            if (pESrc == null)
            { return 0f; }

            if (pBuilding == null)
            {
                return pESrc.fCO2;
            }
            else
            {
                return this.theCalculatorsInterfaces.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
            }
        }
        
        #endregion //Nachweisfuehrung

        /// <summary>
        /// Setzt die Referenz des Gebaeudes auf die Engine-Schnittstellen
        /// </summary>
        /// <param name="pBuilding">Referenz auf das zu berechnende Gebaeude</param>
        public void UpdateDataBaseAndReferences(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            pBuilding.AdditionalInterfaces = this.theAdditionalInterfaces;
        }



        /// <summary>
        /// Verteilt die Bauteileigenschaften vom Gebäude auf die jeweilige Zone
        /// </summary>
        public void DistributeConstructionElementsFromBuildingToZones(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool AddElementsToFirstLightingDomain)
        {
            if (pBuilding == null)
            {
                return;
            }
            try
            {
                this.theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
            }
            catch (System.Exception ex)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError((short)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
                }
            }
        }

        /// <summary>
        /// Setzt die Lizenz (ohne Funktion)
        /// </summary>
        /// <param name="pLicenceString">the licence as string</param>
        public void SetLicence(string pLicenceString)
        {
            // dummy for old dlls
        }
    }
}
