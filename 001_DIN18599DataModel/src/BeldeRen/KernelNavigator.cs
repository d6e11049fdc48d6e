using System;
using System.IO;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P0GeneralModel;
using DIN18599IO = DIN18599DataModel.DIN18599IO;
using DIN18599MethodParameters = DIN18599DataModel.DIN18599MethodParameters;
using DIN18599EventHandling = DIN18599DataModel.DIN18599EventHandling;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using SimplifiedDistribution = DIN18599DataModel.SimplifiedDistribution;


namespace BeldeRen
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class KernelNavigator : IBeldeRen, IBeldeRenBase    //Navigator class as implementation of the interfaces
    {
        private P1NavigatorCalulationControl m_CalculationControl;

        internal AdditionalInterfaces theAdditionalInterfaces = new AdditionalInterfaces();
        internal CalculatorsInterfaces theCalculatorsInterfaces = new CalculatorsInterfaces();

        DIN13370ForEvdaNia.DIN13370ForKernel m_Calculator13370 = new DIN13370ForEvdaNia.DIN13370ForKernel();  //a new calculator as new part of the kernel

        /// <summary>
        /// All sub parts share one AdditionalInterfaces instance, so events, IO and method
        /// parameters must exist before any calculator is built from it.
        /// </summary>
        public KernelNavigator() //Constructor (initialize all sub parts)
        {
            theAdditionalInterfaces.theEvents = new DIN18599EventHandling.EventHandling();  //to handle all events
            theAdditionalInterfaces.theIIO = new DIN18599IO.IO(theAdditionalInterfaces); // to load from and write to text files or binary files
            theAdditionalInterfaces.theMethodParameters = new DIN18599MethodParameters.MethodParameters(theAdditionalInterfaces);  //to provide and modify data base
            theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new SimplifiedDistribution.DistributeCEsFromBuildingToZone();

            //read databank from resource
            DataTablesAndStructures theDataBase = null;
            // The database is read from an embedded resource; a failed read leaves it null, which
            // is reported but still passed on to the method parameters.
            using (Stream theDataBaseStream = new MemoryStream(Properties.Resources.DataBase2007DAT))
            {
                theDataBase = theAdditionalInterfaces.theIIO.ReadObjectFromStream(theDataBaseStream, true) as DataTablesAndStructures;
            }

            if (theDataBase == null)
            {
                // The last argument marks the error as raised before translations are loaded, so
                // the text given here is what the host sees.
                theAdditionalInterfaces.theEvents.TriggerError((short)DIN18599EventHandling.ErrorCodes.DataBase_Error_0002,
                    "DataBase_Error_0002", "Could not read database object. Please check.", true);     //translation not loaded!
            }
            theAdditionalInterfaces.theMethodParameters.SetDataBaseobject(theDataBase);

            // P1 and P2 also receive the calculators collection, so they can call the other parts;
            // the collection is only fully filled once every line below has run.
            theCalculatorsInterfaces.CalculatorP1 = new DIN18599P1Calculator.P1Calculator(theAdditionalInterfaces, this.theCalculatorsInterfaces); //CalcP1 pointer available
            theCalculatorsInterfaces.CalculatorP2 = new DIN18599P2Calculator.P2Calculator(theAdditionalInterfaces, this.theCalculatorsInterfaces); //CalcP2 pointer available
            theCalculatorsInterfaces.CalculatorP3 = new DIN18599P3Calculator.P3Calculator(theAdditionalInterfaces);   //CalcP3 pointer available
            theCalculatorsInterfaces.CalculatorP4 = new DIN18599P4Calculator.P4Calculator(theAdditionalInterfaces);    //CalcP4 pointer available
            theCalculatorsInterfaces.CalculatorP58 = new DIN18599P58Calculator.P58Calculator(theAdditionalInterfaces);    //CalcP58 pointer available
            theCalculatorsInterfaces.CalculatorP7 = new DIN18599P7Calculator.P7Calculator(theAdditionalInterfaces);
            theCalculatorsInterfaces.CalculatorP9 = new DIN18599P9Calculator.P9Calculator(theAdditionalInterfaces);

            // The calculation control and the ground heat calculator get the same shared objects,
            // so a later ReplaceEventHandler affects them too.
            m_CalculationControl = new P1NavigatorCalulationControl(theAdditionalInterfaces, theCalculatorsInterfaces);

            m_Calculator13370.AdviseMethodParameters(theAdditionalInterfaces, theCalculatorsInterfaces);   //manage the calculator for ground heat transfer
        }

        #region IBeldeRenBase Members

        /// <summary>
        /// Returns -1 on a null building or a failed run, otherwise the warning count from the full
        /// calculation.
        /// </summary>
        public short StartCalculationAccordingDINV18599(DIN18599Building pCalculationData)    //continuous referencing of the building
        {
            //keep the check - e.g. what if the building could not be generated or parsed correctly
            if (pCalculationData == null)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001"); //object reference not set
                }
                return -1;
            }

            // The building is rebound to this kernel's interfaces before every run, so a building
            // made by another kernel instance uses this one's database and events.
            UpdateDataBaseAndReferences(pCalculationData);      //update AdditionalInterfaces of Building

            return m_CalculationControl.RunFullCalculation(pCalculationData);       //Run always the full calculation
        }

        public DIN18599EventHandling.EventHandling GetEventHandling()
        {
            return this.theAdditionalInterfaces.theEvents; //Return pointer to subclass for event handling
        }

        public void ReplaceEventHandler(IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error.
            this.theAdditionalInterfaces.theEvents = DIN18599EventHandling.EventHandling.ForHost(pEventHandling);
        }

        public DIN18599MethodParameters.MethodParameters GetMethodParameters()
        {
            return theAdditionalInterfaces.theMethodParameters; //Return pointer to subclass for read/write issues
        }

        public DIN18599IO.IO GetIO()    //Return pointer to subclass for read/write issues
        {
            return theAdditionalInterfaces.theIIO;
        }

        public AdditionalInterfaces GetAdditionalInterfaces()   //Return to thw whole set of all other interfaces
        {
            return theAdditionalInterfaces;
        }

        /// <summary>
        /// Returned as Object so the type stays out of the COM interface; callers cast it back to
        /// CalculatorsInterfaces.
        /// </summary>
        public Object GetCalculatorsInterfaces()    //Return all calculators from all parts of DIN18599
        {
            return this.theCalculatorsInterfaces;
        }

        /// <summary>
        /// Nothing to release; the engine keeps no external resources here.
        /// </summary>
        public void ExitEngine()
        {
        }

        #endregion

        #region  external host functions

        public string GetKernelVersion()    //Return kernel version
        {
            return "evdania for DIN V 18599\r\n" +
                "Bravavex Institut für Bauphysik\r\n" +
                "Copyright: 2006\r\n" +
                "Version: " + this.GetType().Assembly.GetName().Version;
        }

        #endregion

        #region External functions

        public short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding)
        {
            // An existing AdditionalInterfaces on the building is kept; only a missing one is
            // filled in from this kernel.
            if (pBuilding.AdditionalInterfaces == null)
            {
                pBuilding.AdditionalInterfaces = theAdditionalInterfaces;
            }

            return m_Calculator13370.CalculateHeatTransferToGroundDIN13370(pBuilding, false);
        }

        public DIN18599Building NewBuilding()   //create a building and assign method parameters & event handling & IO
        {
            return (new DIN18599Building(theAdditionalInterfaces));
        }

        public DIN18599Building NewBuilding(string pID, string pName)  //create a building and assign method parameters & event handling & IO
        {
            return (new DIN18599Building(pID, pName, theAdditionalInterfaces));
        }

        /// <summary>
        /// Returns 0 without an energy source and the generic non-renewable factor without a
        /// building; the passed factor type is used for neither, since a building's own factor type
        /// drives the recalculation.
        /// </summary>
        public float GetPrimaryEnergyFactor(DIN18599Building pBuilding, DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc,
            DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            if (pESrc == null)
            {
                //nonsense
                return 0.0f;
            }

            if (pBuilding == null)
            {
                //return the generic value
                return pESrc.ff_p_notRenewable;
            }

            // recalculate for the building
            return theCalculatorsInterfaces.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor);

        }

        /// <summary>
        /// Returns 0 without an energy source and the generic CO2 factor without a building.
        /// </summary>
        public float GetCO2EmissionFactor(DIN18599Building pBuilding, DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc)
        {
            if (pESrc == null)
            {
                //nonsense
                return 0.0f;
            }

            if (pBuilding == null)
            {
                //return the generic value
                return pESrc.fCO2;
            }

            // recalculate for the building
            return theCalculatorsInterfaces.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
        }


        //keep objects updated and valid!
        public void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
        {
            pBuilding.AdditionalInterfaces = this.theAdditionalInterfaces;
        }

        public void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding, bool AddElementsToFirstLightingDomain)
        {
            if (pBuilding == null)
            {
                return;
            }

            // Distribution errors are reported through events instead of being thrown to the COM
            // host; the building may then be partly distributed.
            try
            {
                theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
            }
            catch (Exception ex)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError(
                        (short)ErrorCodes.general_error_0001, "general_error_0001",
                        ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                }
            }
        }

        public void SetLicence(string pLicenceString) { }

        #endregion
    }
}
