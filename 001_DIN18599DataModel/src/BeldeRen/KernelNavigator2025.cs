using System;
using System.Linq;

using System.IO;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.SimplifiedDistribution;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;

using VelteVo.P1Calculator2025;
using SyraTia;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using static BeldeRen.P1NavigatorCalulationControl;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using VelteVo.P2Calculator2025;
using VelteVo.P7Calculator2025;
using VelteVo.P9Calculator2025;
using DIN13370ForEvdaNia;

namespace BeldeRen
{
    /// <summary>
    /// AutoDual exposes a dual COM interface whose layout follows member order, so reordering or
    /// inserting public members changes it for COM clients compiled against it.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
    [System.Runtime.InteropServices.ComVisible( true )]
    public class KernelNavigator2025 : IVelteVo, IBeldeRenBase
    {
        #region private var
        private P1NavigatorCalulationControl mCalculationControl;

        private SyraTia.P58Calculator2018.P58Calc2018 mP58CalculatorWithoutWeather;
        #endregion private var

        #region public var
        /// <summary>
        /// Every module and the IO object receive this same instance, so replacing it after
        /// construction would split the kernel's shared state.
        /// </summary>
        internal AdditionalInterfaces mAddInterface = new AdditionalInterfaces();
        internal CalculatorsInterfaces mCalculator = new CalculatorsInterfaces();
        #endregion public var

        private DIN13370ForEvdaNia.DIN13370ForKernel mCalcDIN13370ForKernel = new DIN13370ForEvdaNia.DIN13370ForKernel();

        /// <summary>
        /// Constructor of class KernelNavigator2025.
        /// The different calculation modules are initialized with defaults.
        /// </summary>
        public KernelNavigator2025()
            : base()
        {
            #region set interfaces
            // First initialize most important interfaces, where Events are handled
            mAddInterface.theEvents = new DIN18599DataModel.DIN18599EventHandling.EventHandling();

            // IO is built before the database is read because the read below goes through theIIO.
            mAddInterface.theIIO = new DIN18599DataModel.DIN18599IO.IO( mAddInterface );
            // Method parameters must exist before SetDataBaseobject is called on them below.
            mAddInterface.theMethodParameters = new VelteVo.MethodParameters2025.MethodParameters2025( mAddInterface );
            mAddInterface.theDistributionOfCEsFromBuildingToZone = new DistributeCEsFromBuildingToZone();
            #endregion set interfaces

            #region Init DataBase, read DataBase from stream
            // Read database from corresponding XML stream here:
            DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures lBase = null;
            // The database is embedded as a resource and read into memory each time a kernel is
            // constructed; the stream is disposed once the object is built.
            using( System.IO.Stream lTempStream = new System.IO.MemoryStream( VelteVo.Properties.Resources.DIN18599_Database_v4p0 ) )
            {
                lBase = mAddInterface.theIIO.ReadObjectFromStream( lTempStream, true ) as DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures;
            }
            // A null result (unreadable stream or a different object type from the cast) is
            // reported, and execution still goes on with a null database passed on below.
            if( lBase == null )
            {
                mAddInterface.theEvents.TriggerError( 39, "DataBase_Error_0002", "Could not read database object. Please check.", true );
            }
            mAddInterface.theMethodParameters.SetDataBaseobject( lBase );
            #endregion Init DataBase, read DataBase from stream

            #region set modules and c'tor
            // Now all can be initialized in the correct order
            mCalculator.CalculatorP1 = new P1Calc2025( mAddInterface, mCalculator );
            // P2 receives mCalculator like P1, so it can reach calculators assigned later through
            // the shared container.
            mCalculator.CalculatorP2 = new P2Calc2025( mAddInterface, mCalculator );
            mCalculator.CalculatorP3 = new SyraTia.P3Calculator2018.P3Calc2018( mAddInterface );
            mCalculator.CalculatorP4 = new SyraTia.P4Calculator2018.P4Calc2018( mAddInterface );
            // The 2025 P58 calculator comes from the SyraTia namespace alongside the 2018 P3
            // and P4 calculators.
            mCalculator.CalculatorP58 = new SyraTia.P58Calculator2025.P58Calc2025( mAddInterface );
            mCalculator.CalculatorP7 = new P7Calc2025( mAddInterface );
            // P9 is created once and shared by the kernel container and the P58 calculator, so
            // both use the same instance and state.
            mCalculator.CalculatorP9 = mCalculator.CalculatorP58.m_CalculatorP9 = new P9Calc2025( mAddInterface ); ;
            // Calculation control is created last, after every calculator in mCalculator is set.
            mCalculationControl = new P1NavigatorCalulationControl( mAddInterface, mCalculator );
            #endregion set modules and c'tor

            // The DIN EN 13370 helper is wired only after all calculators exist, since it receives
            // the filled container.
            mCalcDIN13370ForKernel.AdviseMethodParameters( mAddInterface, mCalculator );
        }

        /// <summary>
        /// Calculates the building energy demand according to DIN18599:2025.
        /// </summary>
        /// <param name="pCalculationData">Object containing the building to be calculated.</param>
        /// <returns>0: calculation was successfull, negative values indicate errors.</returns>
        public short CalculateForDIN18599Ver2025( DIN18599Building pCalculationData )
        {
            // A null building is reported, if an event handler exists, and returns -1 without
            // running anything.
            if( pCalculationData == null )
            {
                if( this.mAddInterface.theEvents != null )
                {
                    mAddInterface.theEvents.TriggerError( 21, "P1_Navigator_Error_0001", false );
                }
                return -1;
            }
            // First refresh DataBase references
            UpdateDataBaseAndReferences( pCalculationData );

            // The version string selects the 2025 calculation path in the shared calculation
            // control.
            return mCalculationControl.RunTheFullCalculation( pCalculationData, false, false, false, "DINV18599Ver2025", false );
        }

        /// <summary>
        /// Setter for the number of iteration steps for the energy demand calculation.
        /// </summary>
        /// <param name="sNum">the number of iterations</param>
        public void SetMaxNumberIterations( short sNum )
        {
            // No range check here; the value goes to calculation control as given.
            mCalculationControl.sMaxNumberIterations = sNum;
        }

        #region Interfaces for calculation Admin

        #region IBeldeRenBase Member

        /// <summary>
        /// Returns an AdditionalInterfaces object. This object is the main object to communicate with the Kernel.
        /// Version:      05.04.2016
        /// </summary>
        /// <returns>AdditionalInterfaces-Object</returns>
        public AdditionalInterfaces GetAdditionalInterfaces()
        {
            return mAddInterface;
        }

        /// <summary>
        /// Returns a calculatorInterfaces Object.
        /// Version:      05.04.2016
        /// </summary>
        /// <returns>CalculatorInterfaces-Object</returns>
        public object GetCalculatorsInterfaces()
        {
            return mCalculator;
        }

        /// <summary>
        /// Returns an EventHandling Object. This object includes all kind of occured Events.
        /// Version:      05.04.2016
        /// </summary>
        /// <returns>EventHandling-Object</returns>
        public DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling()
        {
            return mAddInterface.theEvents;
        }

        /// <summary>
        /// Replaces the EventHandling object of the kernel with a external implementation of the method IDIN18599EventHandling.
        /// Version:      05.04.2016
        /// </summary>
        /// <param name="pEventHandling">A eventhandling obj that inherits the IDIN18599EventHandling interface.</param>
        public void ReplaceEventHandler( DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling )
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error.
            mAddInterface.theEvents = DIN18599DataModel.DIN18599EventHandling.EventHandling.ForHost(pEventHandling);
        }

        /// <summary>
        /// Returns a MethodParameters Object. This object includes parameters for each single calculation which can only be changed in the code.
        /// Version:      05.04.2016
        /// </summary>
        /// <returns>MethodParameters-Object</returns>
        public DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters()
        {
            return mAddInterface.theMethodParameters;
        }

        /// <summary>
        /// Returns an IO Object. This object handles the import and export of data. It also has routines to read and write object data from/to the hard drive.
        /// Version:      05.04.2016
        /// </summary>
        /// <returns>IO-Object</returns>
        public DIN18599DataModel.DIN18599IO.IO GetIO()
        {
            return mAddInterface.theIIO;
        }

        /// <summary>
        /// Version:      05.04.2016
        /// </summary>
        /// <returns>KernelVersion</returns>
        public string GetKernelVersion()
        {
            // The version part is read from the assembly at runtime, so it follows the build and
            // not a fixed string.
            return "evdania for DIN V 18599\r\nBravavex Institut für Bauphysik\r\nCopyright: 2006\r\nVersion: " + this.GetType().Assembly.GetName().Version;
        }

        /// <summary>
        /// This exit routine must called from the outer application before the kernel goes down.
        /// </summary>
        public void ExitEngine()
        {
        }

        #endregion

        #region P1 simple calculation

        /// <summary>
        /// Returns the primary energy factor for a given DIN18599Building and energy source. EnergyPlans may have an impact on the umber.
        /// Version:      05.04.2016
        /// </summary>
        /// <param name="pBuilding">the DIN18599Building object</param>
        /// <param name="pESrc">the energy source object</param>
        /// <param name="pTypeOfPrimaryEnergyFactor">the type of the primary factor to return</param>
        /// <returns>primary energy factor</returns>
        public float GetPrimaryEnergyFactor( DIN18599Building pBuilding, P1EnergySource pESrc, TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor )
        {
            // A missing energy source yields 0 rather than an error, so a caller cannot tell it
            // from a real zero factor.
            if( pESrc == null )
            {
                return 0.0f;
            }
            // Without a building no energy plans can apply, so the non-renewable factor stored on
            // the source is returned whatever type was requested.
            if( pBuilding == null )
            {
                return pESrc.ff_p_notRenewable; // Defaultvalue for Renewbale Energy Module
            }

            return mCalculator.CalculatorP1.GetPrimaryEnergyFactor( pBuilding, pESrc, pTypeOfPrimaryEnergyFactor );
        }

        /// <summary>
        /// Returns the CO2-emission factor for a given DIN18599Building and energy source. EnergyPlans may have an impact on the umber.
        /// Version:      05.04.2016
        /// </summary>
        /// <param name="pBuilding">the DIN18599Building object</param>
        /// <param name="pESrc">the energy source object</param>
        /// <returns>CO2-emission factor</returns>
        public float GetCO2EmissionFactor( DIN18599Building pBuilding, P1EnergySource pESrc )
        {
            if( pESrc == null )
            {
                return 0.0f;
            }
            if( pBuilding == null )
            {
                // Without a building the raw factor of the source is returned, with no
                // building-specific adjustment.
                return pESrc.fCO2;
            }

            return mCalculator.CalculatorP1.GetCO2EmissionFactor( pBuilding, pESrc );
        }

        /// <summary>
        /// Updates the User Profile References for all standard user profiles.
        /// This is normal, because standard user profiles may be DeletedCopies in some cases.
        /// Version:      05.04.2016
        /// </summary>
        /// <param name="pBuilding">the DIN18599Building</param>
        public void UpdateDataBaseAndReferences( DIN18599Building pBuilding )
        {
            // Attaches this kernel's shared interfaces to the building; a building created by
            // another kernel is switched over to this one.
            pBuilding.AdditionalInterfaces = this.mAddInterface;
            // Standard_User_profiles will and must be updated implicitly in the calculation
        }

        /// <summary>
        /// Distributes the construction Elements from Building to Zone Level.
        /// Version:      05.04.2016
        /// </summary>
        /// <param name="pBuilding">the DIN18599Building</param>
        /// <param name="AddElementsToFirstLightingDomain">Flag wether the Construction Elemnts shoudl be added to the first Lighting Domain or not</param>
        public void DistributeConstructionElementsFromBuildingToZones( DIN18599Building pBuilding, bool AddElementsToFirstLightingDomain )
        {
            // A null building is ignored silently, with no event raised.
            if( pBuilding == null )
            {
                return;
            }
            // Exceptions are turned into an error event and not rethrown, so callers see no
            // failure unless they check the events.
            try
            {
                this.mAddInterface.theDistributionOfCEsFromBuildingToZone.Distribute( pBuilding, AddElementsToFirstLightingDomain );
            }
            catch( Exception e )
            {
                if( this.mAddInterface.theEvents != null )
                {
                    mAddInterface.theEvents.TriggerError( 42, "general_error_0001", e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false );
                }
            }
        }

        /// <summary>
        /// Calculates the heat transfer to ground via the fast method defined in DIN EN 13370.
        /// Version:      05.04.2016
        /// </summary>
        /// <param name="pBuilding">the DIN18599Building</param>
        /// <returns>error value</returns>
        public short CalculateHeatTransferToGroundDIN13370( DIN18599Building pBuilding )
        {
            // Only an unset reference is filled in; a building already bound to another kernel
            // keeps that one. A null building throws here.
            if( pBuilding.AdditionalInterfaces == null ) pBuilding.AdditionalInterfaces = mAddInterface;
            return mCalcDIN13370ForKernel.CalculateHeatTransferToGroundDIN13370( pBuilding, false );
        }

        /// <summary>
        /// New DIN18599Building object. If there are problems with 'tempfile'-io, initialize with name and ID.
        /// Version:      05.04.2016
        /// </summary>
        /// <returns>new DIN18599Building object</returns>
        public DIN18599Building NewBuilding()
        {
            return new DIN18599Building( mAddInterface );
        }

        /// <summary>
        /// New DIN18599Building can be initialized with name and ID.
        /// Version:      05.04.2016
        /// </summary>
        /// <param name="pID">the ID</param>
        /// <param name="pName">the Name</param>
        /// <returns>new DIN18599Building object</returns>
        public DIN18599Building NewBuilding( string pID, string pName )
        {
            return new DIN18599Building( pID, pName, mAddInterface );
        }

        /// <summary>
        /// Sets the licence for the kernel
        /// </summary>
        /// <param name="pLicenceString"></param>
        public void SetLicence( string pLicenceString )
        {
            // The method is left out in this version
            // No licensing valid within this version
        }
        #endregion P1 simple calculation

        #endregion Interfaces for calculation Admin
    }
}
