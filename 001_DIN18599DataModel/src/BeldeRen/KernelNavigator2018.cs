using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Reflection;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.SimplifiedDistribution;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

using BeldeRen.DIN13370Calculator;

using DIN13370ForEvdaNia;

using SyraTia.P1Calculator2018;
using SyraTia.P2Calculator2018;
using SyraTia.P3Calculator2018;
using SyraTia.P4Calculator2018;
using SyraTia.P58Calculator2018;
using SyraTia.P7Calculator2018;
using SyraTia.P9Calculator2018;

namespace BeldeRen
{
    /// <summary> Specific Class "Navigator" calls the calculations according to DIN V 18599 Ver2018. </summary>
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class KernelNavigator2018 : ISyraTia, IBeldeRenBase
    {
        #region private variables

        /// <summary> Variables to call methods or to request data form other classes. </summary>
        internal AdditionalInterfaces frm_AdditionalInterfaces = new AdditionalInterfaces();
        
        /// <summary>
        /// Internal class that summerizes pointers on the classes for the parts of the calculation
        /// </summary>
        internal CalculatorsInterfaces frm_CalculatorsInterfaces = new CalculatorsInterfaces();

        private P1NavigatorCalulationControl frm_P1NavigatorCalulationControl;
        private DIN13370ForKernel frm_DIN13370_18599Kernel = new DIN13370ForKernel();

        #endregion

        /* ******************************************++
         * ******************************************++
         * 
         * Constructor
         * 
         * ******************************************++
         * ******************************************++
        */
        #region Constructor

        /// <summary>
        /// Constructor of the Class
        /// </summary>
        public KernelNavigator2018()
        {
            // create the DataModel struct that contains all pointers to the inidividual calculation parts
            frm_AdditionalInterfaces.theEvents = new EventHandling();
            // IO is created before the database is read, because reading the embedded resource
            // goes through theIIO.
            frm_AdditionalInterfaces.theIIO = new IO(frm_AdditionalInterfaces);
            // The MethodParameters2018 constructor installs the 2018 P2 and P10 parameter sets, so
            // it must run before the database is attached and before the calculators are built.
            frm_AdditionalInterfaces.theMethodParameters = new MethodParameters2018(frm_AdditionalInterfaces);
            frm_AdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DistributeCEsFromBuildingToZone();
            
            DataTablesAndStructures pDB = null;

            // The reference data comes from the embedded assembly resource, not from a file.
            using (Stream theStream = new MemoryStream(SyraTia.Properties.Resources.DataBase))
            {
                pDB = frm_AdditionalInterfaces.theIIO.ReadObjectFromStream(theStream, true) as DataTablesAndStructures;
            }

            // A failed read raises an error event, but construction goes on, so SetDataBaseobject
            // may receive null.
            if (pDB == null)
            {
                frm_AdditionalInterfaces.theEvents.TriggerError(39, "DataBase_Error_0002", "Could not read database object. Please check.", true);
            }

            frm_AdditionalInterfaces.theMethodParameters.SetDataBaseobject(pDB);

            // create the calculators for the calculation parts
            frm_CalculatorsInterfaces.CalculatorP1 = new P1Calc2018(frm_AdditionalInterfaces, frm_CalculatorsInterfaces);
            frm_CalculatorsInterfaces.CalculatorP2 = new P2Calc2018(frm_AdditionalInterfaces, frm_CalculatorsInterfaces);
            frm_CalculatorsInterfaces.CalculatorP3 = new P3Calc2018(frm_AdditionalInterfaces);
            frm_CalculatorsInterfaces.CalculatorP4 = new P4Calc2018(frm_AdditionalInterfaces);
            frm_CalculatorsInterfaces.CalculatorP58 = new P58Calc2018(frm_AdditionalInterfaces);
            frm_CalculatorsInterfaces.CalculatorP7 = new P7Calc2018(frm_AdditionalInterfaces);
            // P9 is a single instance shared by the interfaces struct and the P58 calculator.
            frm_CalculatorsInterfaces.CalculatorP9 = frm_CalculatorsInterfaces.CalculatorP58.m_CalculatorP9 = new P9Calc2018(frm_AdditionalInterfaces);

            // defines the entry point for calculation procedure
            frm_P1NavigatorCalulationControl = new P1NavigatorCalulationControl(frm_AdditionalInterfaces, frm_CalculatorsInterfaces);

            // calculator for ground heat transfer
            frm_DIN13370_18599Kernel.AdviseMethodParameters(frm_AdditionalInterfaces,
                                                            frm_CalculatorsInterfaces);

     }
        #endregion

        /****************************************//**
         * The
         *
         * primary interface function.
         *
         *
         * Calculated for the Building data structure the whole calculation.
         *
         * @param [in,out]    pCalculationData    Data to be calculated.
         *
         * @returns   Error code or 0 by success.
         ********************************************/
        #region CalculateForDIN18599Ver2018

        /// <summary> Calculates the given building according to DIN V 18599:2018-03. </summary>
        /// <param name="pCalculationData">  [in,out] The to be calculated data. </param>
        /// <returns>  zero if the calculation is carried out, otherwise non-zero. </returns>
        public short CalculateForDIN18599Ver2018(DIN18599Building pCalculationData)
        {
            // A null building returns -1 with an error event, and nothing is calculated.
            if (pCalculationData == null)
            {
                if (frm_AdditionalInterfaces.theEvents != null)
                {
                    frm_AdditionalInterfaces.theEvents.TriggerError(21, "P1_Navigator_Error_0001", false);
                }
                return -1;
            }

            // The kernel's interfaces are attached to the building before the run, so the
            // calculation uses this kernel's events, IO and 2018 parameters.
            UpdateDataBaseAndReferences(pCalculationData);



            // The return value is that of RunTheFullCalculation; zero means the calculation was
            // carried out.
            return frm_P1NavigatorCalulationControl.RunTheFullCalculation(pCalculationData, false, false, false,
                "DINV18599Ver2018", false);
        }

        #endregion

        /****************************************//**
         * Sets the maximum number iterations for 
         * the loop of the calculation parts.
         *
         * @param sNum    Max number of iterations.
         ********************************************/
        #region SetMaxNumberIterations (not needed for 2018 calculation)

        /// <summary>
        /// Sets maximum number of iterations.
        /// </summary>
        /// <remarks> Kept for downward compatibility, not meaning for 2018 calculation</remarks>
        /// <param name="sNum"> The number of iterations.</param>
        public void SetMaxNumberIterations(short sNum)
        {
            // The value is stored on the navigator, though for the 2018 calculation it has no
            // meaning.
            frm_P1NavigatorCalulationControl.sMaxNumberIterations = sNum;
        }

        #endregion


        /****************************************//**
         * Gets the addtional interfaces.
         *
         * Returns often used methods
         *
         * @returns   A pointer to an AdditionalInterfaces.
         ********************************************/
        #region GetAdditionalInterfaces

        /// <summary> Gets the additional interfaces. </summary>
        /// <returns> struct 'AdditionalInterfaces' with router functions. </returns>
        public AdditionalInterfaces GetAdditionalInterfaces()
        {
            return frm_AdditionalInterfaces;
        }

        #endregion


        /****************************************//**
         * Gets the calculators interfaces.
         *
         * Pointers to the calculators. So the test functions can stored in the structures and us easily
         * accessible
         *
         * @returns   null if it fails, else the calculators interfaces.
         ********************************************/
        #region GetCalculatorsInterfaces

        /// <summary> Gets the calculators interfaces. </summary>
        /// <returns> struct 'CalculatorsInterfaces' gives acces to all individual calculators. </returns>
        public object GetCalculatorsInterfaces()
        {
            return frm_CalculatorsInterfaces;
        }

        #endregion

        /****************************************//**
         * Gets the event handling.
         *
         * @returns   null if it fails, else the event handling.
         ********************************************/
        #region GetEventHandling

        /// <summary> Gets a pointer to the event handling instance. </summary>
        /// <returns> The event handling. </returns>
        public EventHandling GetEventHandling()
        {
            return frm_AdditionalInterfaces.theEvents;
        }


        /// <summary> 
        /// Sets a pointer to an external event handling to utilize this in the kernel.
        /// By default the internal event handling class is used.
        /// </summary>
        /// <param name="pEventHandling"> The event handling.</param>
        public void ReplaceEventHandler(IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error.
            frm_AdditionalInterfaces.theEvents = EventHandling.ForHost(pEventHandling);
        }

        #endregion

        /****************************************//**
         * Gets the method parameters within the version of this calculator.
         *
         * Also a router to direct to the individual methods that must be implemented in
         * inherited versions of Methodparameters.cs. This is a class / method that must be
         * implemented. <bt/>
         *
         * This class / method devides the parameter set to the individual version, start of version 4.8
         *
         * @returns   Methodparameters of this version
         ********************************************/
        #region GetMethodParameters

        /// <summary> Gets the method parameters. </summary>
        /// <returns> Pointer to an instance of the class MethodParameters(2018) </returns>
        public MethodParameters
            GetMethodParameters()
        {
            return frm_AdditionalInterfaces.theMethodParameters;
        } // public MethodParameters GetMethodParameters()

        #endregion

        /****************************************//**
         * Gets the input output controller.
         *
         * @returns   null if it fails, else a pointer to a IIO2018.
         ********************************************/
        #region GetIO

        /// <summary> Gets the input output controller. </summary>
        /// <returns> Pointer to an instance of the class IO. </returns>
        public IO GetIO()
        {
            return frm_AdditionalInterfaces.theIIO;
        }

        #endregion

        /****************************************//**
         * Query if this object get kernel version.
         *
         * @returns   The string with information about the version of this calculator kernel.
         ********************************************/
        #region GetKernelVersion

        /// <summary> Gets the version of this calculator kernel. </summary>
        /// <returns> Version information. </returns>
        public string GetKernelVersion()
        {
            // The version comes from the assembly metadata; the null-conditional keeps the text
            // valid if no version is set.
            Version myVersion = GetType().Assembly.GetName().Version;
            string myInfo = "evdania for DIN V 18599\r\n" +
                            "Bravavex Institut für Bauphysik\r\n" +
                            "Copyright: 2006\r\n" +
                            "Version: " + myVersion?.ToString();
            return myInfo;
        }

        #endregion

        /****************************************//**
         * Exit engine.
         *
         * A routine called from VB only...
         ********************************************/
        #region ExitEngine

        /// <summary> Exits engine (Only can be called from VB). </summary>
        public void ExitEngine()
        {
        }

        #endregion

        /****************************************//**
         * Calculates the heat transfer to ground according DIN EN ISO 13370.
         *
         * @param [in,out]    pBuilding The P0_GeneralModel.
         *
         * @returns   Error code or 0 by success.
         ********************************************/
        #region CalculateHeatTransferToGroundDIN13370

        /// <summary> Calculates the heat transfer to ground according to DIN EN ISO 13370:2018. </summary>
        /// <param name="pBuilding"> The data structure 'DIN18599Building'. </param>
        /// <returns>  zero if the calculation is carried out, otherwise non-zero. </returns>
        public short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding)
        {
            // Interfaces that are already set are kept here, unlike in
            // UpdateDataBaseAndReferences, which always overwrites them.
            if (pBuilding.AdditionalInterfaces == null)
            {
                pBuilding.AdditionalInterfaces = frm_AdditionalInterfaces;
            }

            return frm_DIN13370_18599Kernel.CalculateHeatTransferToGroundDIN13370(pBuilding, false);
        }

        #endregion

        /****************************************//**
         * NewBuilding.
         *
         * @returns   null if it fails, else a NewBuilding.
         ********************************************/
        #region NewBuilding

        /// <summary> Creates new building without ID and name. </summary>
        /// <returns> Return new instance of DIN18599building model instance. </returns>
        public DIN18599Building NewBuilding()
        {
            // New buildings are bound to this kernel's shared interfaces.
            return new DIN18599Building(frm_AdditionalInterfaces);
        }

        #endregion

        /// <summary> Creates new building by given ID and name. </summary>
        ///  <param name="pID">  ID of building. </param>
        /// <param name="pName">Name of building. </param>
        /// <returns>           Return new instance of DIN18599building model instance. </returns>
        public DIN18599Building NewBuilding(string pID, string pName)
        {
            return new DIN18599Building(pID, pName, frm_AdditionalInterfaces);
        }


        /****************************************//**
         * Gets primary energy factor.
         *
         * @param pESrc   Pointer to an instance of the class that contains all relevant data for the
         *                  energy source to be calculated.
         *                @see
         *                @link SOLRETEC18599._eo::P1EnergySource@endlink instance.
         *                @see
         *                @link #P1EnergySource Instance of the class 'P1EnergySource'.@endlink
         *
         * Sets the primary energy factors with all inner functions ist depends on the @link
         * #TypeOfPrimaryEnergyFactor TypeOfPrimaryEnergyFactor (TPEF)@endlink.
         *
         * This functions sets recursively all included primary energy factors if called for the entire
         * @link #P1EnergySource energy source instance@endlink.
         * @param   pTypeOfPrimaryEnergyFactor    This function also set recursively the inner statements
         *                                      of the @link #P1EnergySource energy source instance@endlink
         *                                      that are included to this one,
         *
         *
         *                                      <bt/>
         *                                      p_energytype_nondefined
         *                                      <bt/>               All pc_p__..(e_spec/e_spec_pe resp. other) are set to the given value.
         *                                          <bt/>           This statement gives an calculation error if the p_energytype is not
         *                                                              p_energytype_nondefined,
         *                                          <bt/>           e.g __electricity/__DHN/...
         *                                      <bt/>
         *                                      p_energytype_electricity
         *                                      <bt/>               All pc_p__electricity-values are set.
         *                                      <bt/>
         *                                      p_energytype_DHN
         *                                      <bt/>               All pc_p__DHN-values are set.
         *                                  </param>
         * @returns   Primary enegy factor from instance ESrc that depends on the "TypeOfPrimaryEnergyFactor".
         ********************************************/
        #region GetPrimaryEnergyFactor

        /// <summary>
        /// Gets current primary energy factor (by pTypeOfPrimaryEnergyFactor = TypeOfPrimaryEnergyFactor.CalculatedandHourly),
        /// Sum of hourly primary energy factors or set given value to all (by pTypeOfPrimaryEnergyFactor = TypeOfPrimaryEnergyFactor.Given)
        /// of the given energy source instance.
        /// </summary>
        /// <param name="pBuilding"> A building instance of DIN18599Building.</param>
        /// <param name="pESrc"> A pointer to a  P1 energy source handling instance.</param>
        /// <param name="pTypeOfPrimaryEnergyFactor">
        /// Type request of primary energy factor for an energy source e.g.
        /// Current the monthly average primary energy factor (by default)
        /// or sum of hourly energy demand (set first tpef_calculated)
        /// </param>
        /// <returns> Return value of primary energy factor. </returns>
        public float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc, DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {

            // With no energy source the result is 0. With no building, the source's own stored
            // non-renewable factor is returned, and no calculation is run.
            if (pESrc == null)
            {
                // default value
                return 0.0f;
            }
            if (pBuilding == null)
            {
                return pESrc.ff_p_notRenewable;
            }

            return frm_CalculatorsInterfaces.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pTypeOfPrimaryEnergyFactor);
        }

        #endregion

        /***********************************************//**
        *  Gets CO2 emission factor.
        *
        * @param [in,out]   ESrc Pointer to an instance of the class that contains all relevant data for
        *                   the energy source to be calculated.
        *                   @see
        *                   @link SOLRETEC18599._eo::P1EnergySource@endlink instance.
        * @returns The CO2 emission factor.
        ***********************************************/
        #region GetCO2EmissionFactor

        /// <summary> Gets CO2 emission factor for the the given energy source instance. </summary>
        /// <param name="pBuilding">  The building instance. </param>
        /// <param name="pESrc">  A pointer to an energy source handling instance. </param>
        /// <returns> Return the CO2 emission factor. </returns>
        public float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
        {
            // This follows the same fallbacks as GetPrimaryEnergyFactor: 0 with no source, and the
            // stored fCO2 with no building.
            if (pESrc == null)
            {
                // default value
                return 0.0f;
            }
            if (pBuilding == null)
            {
                return pESrc.fCO2;
            }

            return frm_CalculatorsInterfaces.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
        }

        #endregion 

        /****************************************//**
         * Updates the data base and references described by pBuilding.
         *
         * @param [in,out]    pBuilding   The building.
         ********************************************/
        #region UpdateDataBaseAndReferences

        /// <summary> Updates the data base and references of the object new. </summary>
        /// <remarks> This function must be called after the whole data structure was initially created.  </remarks>
        /// <param name="pBuilding">  DIN18599 building dataset to be referenced into the database. </param>
        public void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
        {
            // The building's interfaces are always replaced with this kernel's, even if it
            // belonged to another kernel. A null building throws.
            pBuilding.AdditionalInterfaces = frm_AdditionalInterfaces;
        }

        #endregion

        /****************************************//**
         * Distribute construction elements from building to zone calculating the simplified 
         * values of the reduced temperature adjustment factor (f_x).
         *
         * @param [in,out]  pBuilding                   <see cref="DIN18599Building"/>
         * @param   AddElementsToFirstLightingDomain    Adds all construction elements to the first 
         *                                              available lighting domain of a zone.
         *                                              Otherwise, all construction elements are do not
         *                                              added to any lighting domain.
         ********************************************/
        #region DistributeConstructionElementsFromBuildingToZones

        /// <summary>
        /// Distributes construction elements from building to zone calculating simplified temperature
        /// adjustment factors (f_x).
        /// </summary>
        /// <param name="pBuilding">          [in,out] If non-null, <see cref="DIN18599Building"/>. </param>
        /// <param name="AddElementsToFirstLightingDomain">   True to add elements to first lighting domain. </param>
        public void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                                        bool AddElementsToFirstLightingDomain)
        {
            if (pBuilding == null)
                return;

            // Exceptions from the distribution are turned into an error event and not thrown on to
            // the COM caller. The building may then be left partly distributed.
            try
            {
                frm_AdditionalInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
            }
            catch (Exception e)
            {
                if (frm_AdditionalInterfaces.theEvents != null)
                {
                    frm_AdditionalInterfaces.theEvents.TriggerError(42, "general_error_0001", e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false);
                }
            }
        }


        #endregion


        /***********************************************//**
         * Sets licence
         *
         * @param   pLicenceString  The licence string.
         ***********************************************/
        #region SetLicence

        /// <summary> Sets the licence of the kernel. </summary>
        /// <param name="pLicenceString"> The licence code. </param>
        public void SetLicence(String pLicenceString)
        {

        }

        #endregion


        /***********************************************//**
         * Transfer ventilation from DIN V4108-6 (version 4) to DIN V18599-10
         *
         * @param [in]   pBuilding   The building.
         * @returns   true if it succeeds, false if it fails.
         ***********************************************/
        #region TransferVentilationFromVersion4

        /// <summary> Transfer ventilation from DIN V4108-6 (version 4) to DIN V18599-10. </summary>
        /// <remarks> Import of female @plan models (v4) respectively  BIM+ (v17) models.
        /// Call this function only after the successfully call of 'CalculateForDIN18599Ver2018'.
        /// </remarks>
        /// <param name="pBuilding"> The building to be handled. </param>
        /// <returns>  False, in the case of an error. Otherwise, true. </returns>
        public bool TransferVentilationFromVersion4(DIN18599Building pBuilding)
        {

            // The calculation runs first, and its return code is ignored; only an exception from
            // the transfer gives false.
            CalculateForDIN18599Ver2018(pBuilding);

            try
            {
                pBuilding.TransferVentilationFromVersion4();
            }
            catch
            {
                return false;
            }

            return true;
        }

        #endregion


    } // public class KernelNavigator2018 : ISyraTia





} // namespace BeldeRen
