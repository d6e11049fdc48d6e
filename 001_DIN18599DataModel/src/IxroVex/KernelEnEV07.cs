/*
 * Calculates an EnEV07 comparison between a building and a reference building derived from it. The
 * constructor loads a serialized database from an embedded resource and puts one shared
 * AdditionalInterfaces object (events, IO, method parameters) into every part calculator and into
 * the navigator control. CalculateForEnEV then checks, prepares and calculates the given building,
 * clones it, adapts and calculates the clone as reference, and exchanges primary energy totals and
 * H_T' limits between the two. Each failure on that path is reported through the shared event
 * handler and ends the run with null. The other public members expose the shared objects, create
 * buildings bound to them, and give access to ground heat transfer and energy factors.
 */
using System;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P1Navigator;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.EnEV;

namespace IxroVex
{
	/// <summary> 
	///   Kernel for EnEV2007.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
	[System.Runtime.InteropServices.ComVisible( true )]
	public class KernelEnEV07 : BeldeRen.IBeldeRenBase, IIxroVex
	{
		#region Attribute

		/// <summary>
		/// Preparation, clean up and post processing of the original building for the variant calculation.
		/// </summary>
		private PrepareVariantCalculation prepareVariantCalculation;
		/// <summary>
		/// Consistency checks and calculation control. The thing behind the curtain, providing the navigator calculation.
		/// </summary>
		private P1NavigatorCalulationControl myControlP1;
		/// <summary>
		/// Preparation of the reference building.
		/// </summary>
		private PrepareReferenceBuilding prepareReferenceBuilding = new PrepareReferenceBuilding();
		/// <summary>
		/// Adaption of the reference building.
		/// </summary>
		private EnEVReferenceCoolingSystem referenceBuildingAdaption = new EnEVReferenceCoolingSystem();
		/// <summary>
		/// The part of the kernel which determines the heat losses through the ground according to EN ISO 13370. 
		/// </summary>
		private DIN13370ForEvdaNia.DIN13370ForKernel myDIN13370ForKernel = new DIN13370ForEvdaNia.DIN13370ForKernel();

		/// <summary>
		/// The Method parameters: Thats the bound of this kernel to the navigator.
		/// </summary>
		internal BeldeRen.AdditionalInterfaces myAdditionalInterfaces = new AdditionalInterfaces();
		/// <summary>
		/// The Division of calculations into different parts: 
		/// Thats the main bound of this kernel to the navigator.
		/// </summary>
		internal BeldeRen.CalculatorsInterfaces myCalculators = new CalculatorsInterfaces();

		#endregion

		/// <summary>
		/// Builds the collaborators in an order the later ones rely on: IO must exist before the
		/// database read, and myCalculators is filled before P1NavigatorCalulationControl and the
		/// ground heat part receive it.
		/// </summary>
		public KernelEnEV07()
		{
			//variable intialization
			myAdditionalInterfaces.theEvents = new DIN18599DataModel.DIN18599EventHandling.EventHandling();
			// IO and MethodParameters are given the same AdditionalInterfaces they are stored in,
			// so each can reach the other shared objects through it.
			myAdditionalInterfaces.theIIO = new DIN18599DataModel.DIN18599IO.IO( myAdditionalInterfaces );
			myAdditionalInterfaces.theMethodParameters = new DIN18599DataModel.DIN18599MethodParameters.MethodParameters(myAdditionalInterfaces);
			myAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DIN18599DataModel.SimplifiedDistribution.DistributeCEsFromBuildingToZone();

			//read database
			DataTablesAndStructures myDataBaseObject = null;

			// The database is an embedded byte resource. Wrapping it in a MemoryStream lets the IO
			// reader deserialize it, and the using block disposes the stream right after the read.
			using ( System.IO.Stream stream = new System.IO.MemoryStream( BeldeRen.Properties.Resources.DataBase2007DAT ) )
			{
				// The 'as' cast gives null when the stream holds an object of another type, so a
				// wrong type ends in the same null check as no object.
				myDataBaseObject = myAdditionalInterfaces.theIIO.ReadObjectFromStream( stream, true ) as DataTablesAndStructures;
			}

			if ( null == myDataBaseObject )
			{
				myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.DataBase_Error_0002, "DataBase_Error_0002", "Could not read database object. Please check.", true );
			}

			//kernel
			myAdditionalInterfaces.theMethodParameters.SetDataBaseobject( myDataBaseObject );

			//prepare sub calculators R7007
			myCalculators.CalculatorP1 = new P1CalculatorEnEV07.P1CalcEnEV07( myAdditionalInterfaces, myCalculators );
			// P1 and P2 also receive myCalculators, the object they are being stored in, so they
			// can reach the other part calculators once construction is done.
			myCalculators.CalculatorP2 = new P2CalculatorEnEV07.P2CalcEnEV07( myAdditionalInterfaces, myCalculators );
			// P3 through P9 receive only the shared interfaces.
			myCalculators.CalculatorP3 = new DIN18599P3Calculator.P3Calculator( myAdditionalInterfaces );
			myCalculators.CalculatorP4 = new DIN18599P4Calculator.P4Calculator( myAdditionalInterfaces );
			myCalculators.CalculatorP58 = new DIN18599P58Calculator.P58Calculator( myAdditionalInterfaces );
			myCalculators.CalculatorP7 = new DIN18599P7Calculator.P7Calculator( myAdditionalInterfaces );
			myCalculators.CalculatorP9 = new DIN18599P9Calculator.P9Calculator( myAdditionalInterfaces );

			//control p1
			myControlP1 = new P1NavigatorCalulationControl( myAdditionalInterfaces, myCalculators );

			//prepare the DIN13370
			myDIN13370ForKernel.AdviseMethodParameters( myAdditionalInterfaces, myCalculators );

			//some more
			prepareVariantCalculation = new PrepareVariantCalculation( myAdditionalInterfaces );
			// Replaces the instance from the field initializer with one bound to the shared
			// interfaces.
			prepareReferenceBuilding = new PrepareReferenceBuilding( myAdditionalInterfaces );
		}

		#region IIxroVex Members

		/// <summary>
		/// Calculates the EnEV of a building with all details.
		/// </summary>
		public DIN18599DataModel.P0GeneralModel.DIN18599Building CalculateForEnEV( DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding )
		{
			// Takes the detailed path: the simple non-residential B1 flag is false and the method
			// tag passed on is "EnEV07".
			return calculateForEnEVInternal( pOriginalBuilding, false, "EnEV07" );
		}

		#endregion

		#region Private Methods

		/// <summary>
		/// Runs the whole original-versus-reference sequence and returns the calculated reference
		/// clone, or null on any failure. The original is changed in place: it is prepared,
		/// calculated and finally given the reference totals. The order is fixed: checks, variant
		/// preparation, original calculation, post processing preparation, clone, reference
		/// preparation, cleanup, reference calculation, result exchange.
		/// </summary>
		private DIN18599DataModel.P0GeneralModel.DIN18599Building calculateForEnEVInternal( DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding,
			Boolean pIsSimpleNonResidentialBuilding_B1, String pMethod )
		{
			//Check arguments
			if ( null == pOriginalBuilding )
			{//no DIN18599Building to work on
				// A null building is reported, if a handler exists, and answered with null before
				// anything else runs.
				if ( null != myAdditionalInterfaces.theEvents )
				{
					myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001", false );
				}
				return null;

			}

			//kernel
			UpdateDataBaseAndReferences( pOriginalBuilding );

			//Check consistency of building and perform some preparations
			try
			{
				// The value 10 is passed through to the P1 consistency part as it stands.
				myCalculators.CalculatorP1.CheckConsistency.PrepareCalculationBuilding( pOriginalBuilding, 10 );

				myCalculators.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles( pOriginalBuilding );

				//this can be deleted when additional energy sources (and only those, which are produced on site) are part of the concept
				pOriginalBuilding.GenerateZoneHVACConfig();

				// Zone preparation and HVAC config generation run before the relation check, so
				// the check sees the prepared zones.
				myCalculators.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations( pOriginalBuilding );

				myCalculators.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6( pOriginalBuilding, true );

				myCalculators.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit( pOriginalBuilding );
			}
			catch ( Exception e )
			{
				// Exceptions of type DIN18599InternalException are not reported here. Any other
				// exception goes to the handler with its source, message and stack trace. Either
				// way the run ends.
				if ( !( e is DIN18599InternalException ) )
				{
					if ( null != myAdditionalInterfaces.theEvents )
					{
						myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.general_error_0001, "general_error_0001",
							e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false );
					}
				}

				// No variant preparation has happened yet, so this path needs no cleanup.
				return null;
			}

			try
			{
				// From here on the original carries variant preparation state. Every failure path
				// below calls Cleanup on it before returning.
				prepareVariantCalculation.PrepareCalculation( pOriginalBuilding );
			}
			catch ( Exception e )
			{
				if ( !( e is DIN18599InternalException ) )
				{
					if ( null != myAdditionalInterfaces.theEvents )
					{
						myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.general_error_0001, "general_error_0001",
							e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false );
					}
				}

				// Cleanup runs even when PrepareCalculation stopped partway through.
				prepareVariantCalculation.Cleanup( pOriginalBuilding );

				return null;
			}

			// A negative result from RunTheFullCalculation means the original's calculation
			// failed. Zero or more lets the run continue.
			if ( myControlP1.RunTheFullCalculation( pOriginalBuilding, true, true, false, pMethod, pIsSimpleNonResidentialBuilding_B1 ) < 0 )
			{
				//error?
				if ( null != myAdditionalInterfaces.theEvents )
				{
					myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.general_error_0001, "general_error_0001", "Die Berechnung des Originalgebäudes hat Fehler verursacht. Umparametrierung abgebrochen.", false );
				}

				prepareVariantCalculation.Cleanup( pOriginalBuilding );

				return null;
			}

			try
			{
				// Must follow a successful original calculation and come before the clone, so the
				// clone starts from the building as it stands after this step.
				prepareVariantCalculation.PreparePostProcessing( pOriginalBuilding, false );
			}
			catch ( Exception e )
			{
				if ( !( e is DIN18599InternalException ) )
				{
					if ( null != myAdditionalInterfaces.theEvents )
					{
						myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.general_error_0001, "general_error_0001",
							e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false );
					}
				}

				prepareVariantCalculation.Cleanup( pOriginalBuilding );

				return null;
			}

			// The reference starts as a clone of the prepared and calculated original. A null
			// clone is reported as a cloning failure.
			DIN18599Building myRefBuilding = myAdditionalInterfaces.theIIO.CloneBuilding( pOriginalBuilding );
			if ( null == myRefBuilding )
			{//no DIN18599Building to work on
				if ( null != myAdditionalInterfaces.theEvents )
				{
					myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.general_error_0001, "general_error_0001", "Fehler beim Klonen des Gebäudes aufgetreten", false );
				}

				prepareVariantCalculation.Cleanup( pOriginalBuilding );

				return null;
			}

			// Binds the clone to this kernel's shared interfaces, as was done for the original.
			UpdateDataBaseAndReferences( myRefBuilding );

			// The clone is marked as reference before any of the preparation steps below run.
			myRefBuilding.IsReferenceBuilding = true;

			//Check consistency of building and perform some preparations
			try
			{
				myCalculators.CalculatorP1.CheckConsistency.PrepareCalculationBuilding( myRefBuilding, 10 );

				// Unlike the original, the HVAC config is generated before zone preparation here.
				// It is generated again after the reference cooling system is created.
				myRefBuilding.GenerateZoneHVACConfig();
				myCalculators.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles( myRefBuilding );

				myCalculators.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations( myRefBuilding );

				//additional preparations of calculation core
				prepareVariantCalculation.PrepareReference( pOriginalBuilding, myRefBuilding );
				// PrepareReference, just above, receives the original alongside the clone. After
				// it, the DHW net energy is determined for the reference only.
				myCalculators.CalculatorP1.CheckConsistency.DetermineNetEnergyForDHWForRefBuilding( myRefBuilding );
				// The reference cooling system is created first, then the HVAC config is
				// regenerated and the AC links are checked, so both work on the adapted setup.
				referenceBuildingAdaption.CreateReferenceSystem( myRefBuilding );
				myRefBuilding.GenerateZoneHVACConfig();
				myCalculators.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit( myRefBuilding );
				// Reference building preparation is the last step before cleanup and the reference
				// calculation.
				prepareReferenceBuilding.PrepareCalculation( myRefBuilding );
			}
			catch ( Exception e )
			{
				if ( !( e is DIN18599InternalException ) )
				{
					if ( null != myAdditionalInterfaces.theEvents )
					{
						myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.general_error_0001, "general_error_0001",
							e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false );
					}
				}

				// Cleanup acts on the original, not on the clone.
				prepareVariantCalculation.Cleanup( pOriginalBuilding );

				return null;
			}

			//Clean up
			prepareVariantCalculation.Cleanup( pOriginalBuilding );

			//Ref building calculation
			if ( myControlP1.RunTheFullCalculation( myRefBuilding, true, true, false, pMethod, pIsSimpleNonResidentialBuilding_B1 ) < 0 )
			{
				//error?
				if ( null != myAdditionalInterfaces.theEvents )
				{
					myAdditionalInterfaces.theEvents.TriggerError( (short)ErrorCodes.general_error_0001, "general_error_0001", "Die Berechnung des Referenzgebäudes hat Fehler verursacht. Umparametrierung abgebrochen.", false );
				}

				// Cleanup of the original already ran before the reference calculation, so this
				// path returns without it.
				return null;
			}

			//some more post processing
			post_process_for_EnEV( pOriginalBuilding, myRefBuilding );

			//return
			return myRefBuilding;
		}


		/// <summary>
		/// Fills the EnEV07 primary energy results of both buildings from their zones, then shares
		/// them. Q_p_max, gathered on the reference, is copied into the original. Q_p_exist,
		/// gathered on the original, is copied into the reference. Both buildings end up with the
		/// same pair of totals.
		/// </summary>
		private void post_process_for_EnEV( DIN18599DataModel.P0GeneralModel.DIN18599Building OriginalBuilding,
			DIN18599DataModel.P0GeneralModel.DIN18599Building ReferenceBuilding )
		{
			//This is for studies only:...
			if ( OriginalBuilding.ResultsEnEV07.bSimplifiedCalculationForNRBuildingsIsApplied )
			{
				//For investigation how EnEV calculation results differ to simplified calculation
				Calc_Q_P_for_NR_simplified( OriginalBuilding, ReferenceBuilding );
			}
			else
			{
				// Both buildings are treated with the original's existing-building flag, because
				// the reference factor depends on it.
				Calc_Q_P_for_NR_exact( OriginalBuilding, ReferenceBuilding, OriginalBuilding.InputEnEV.bIsExistingBuilding );
			}


			//Values to Reference Buildings
			OriginalBuilding.ResultsEnEV07.Q_p_max.fHeating = ReferenceBuilding.ResultsEnEV07.Q_p_max.fHeating;
			OriginalBuilding.ResultsEnEV07.Q_p_max.fDHW = ReferenceBuilding.ResultsEnEV07.Q_p_max.fDHW;
			OriginalBuilding.ResultsEnEV07.Q_p_max.fLighting = ReferenceBuilding.ResultsEnEV07.Q_p_max.fLighting;
			OriginalBuilding.ResultsEnEV07.Q_p_max.fVentilation = ReferenceBuilding.ResultsEnEV07.Q_p_max.fVentilation;
			OriginalBuilding.ResultsEnEV07.Q_p_max.fCooling = ReferenceBuilding.ResultsEnEV07.Q_p_max.fCooling;
			OriginalBuilding.ResultsEnEV07.Q_p_max.fProd = ReferenceBuilding.ResultsEnEV07.Q_p_max.fProd;
			// AddUp recomputes the total from the six parts just copied. The chained assignment
			// then gives that total to both buildings.
			OriginalBuilding.ResultsEnEV07.Q_p_max.AddUp();
			OriginalBuilding.ResultsEnEV07.fQ_p_max =
				ReferenceBuilding.ResultsEnEV07.fQ_p_max = OriginalBuilding.ResultsEnEV07.Q_p_max.fValue;

			//Values to Original Building
			ReferenceBuilding.ResultsEnEV07.Q_p_exist.fHeating = OriginalBuilding.ResultsEnEV07.Q_p_exist.fHeating;
			ReferenceBuilding.ResultsEnEV07.Q_p_exist.fDHW = OriginalBuilding.ResultsEnEV07.Q_p_exist.fDHW;
			ReferenceBuilding.ResultsEnEV07.Q_p_exist.fLighting = OriginalBuilding.ResultsEnEV07.Q_p_exist.fLighting;
			ReferenceBuilding.ResultsEnEV07.Q_p_exist.fVentilation = OriginalBuilding.ResultsEnEV07.Q_p_exist.fVentilation;
			ReferenceBuilding.ResultsEnEV07.Q_p_exist.fCooling = OriginalBuilding.ResultsEnEV07.Q_p_exist.fCooling;
			ReferenceBuilding.ResultsEnEV07.Q_p_exist.fProd = OriginalBuilding.ResultsEnEV07.Q_p_exist.fProd;
			// Same exchange in the other direction. The scalar fQ_p_exist is taken from the
			// original's own total, which the zone sums have already added up.
			ReferenceBuilding.ResultsEnEV07.Q_p_exist.AddUp();
			OriginalBuilding.ResultsEnEV07.fQ_p_exist =
				ReferenceBuilding.ResultsEnEV07.fQ_p_exist = OriginalBuilding.ResultsEnEV07.Q_p_exist.fValue;

			//here: H_T'
			if ( OriginalBuilding.InputEnEV.bIsExistingBuilding )
			{
				// For an existing building both H_T' limits are multiplied by 1.4 and written to
				// both buildings, e.g. 0.50 becomes 0.70. After the simplified path, which already
				// applied 1.1, a 0.50 limit ends as 0.55 * 1.4 = 0.77.
				Single cur_hT;

				cur_hT = OriginalBuilding.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_max * (Single)(1.4);
				OriginalBuilding.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_max = cur_hT;
				ReferenceBuilding.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_max = cur_hT;

				cur_hT = OriginalBuilding.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max * (Single)(1.4);
				OriginalBuilding.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = cur_hT;
				ReferenceBuilding.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = cur_hT;
			}
		}

		/// <summary>
		/// Sums per-zone primary energy into Q_p_exist of Building1 and Q_p_max of Building2. Both
		/// loops pass Building1's existing flag. Only the second loop marks zones as reference, so
		/// the factor 1.4 can apply to Building2 only.
		/// </summary>
		private void Calc_Q_P_for_NR_exact( DIN18599DataModel.P0GeneralModel.DIN18599Building Building1, DIN18599DataModel.P0GeneralModel.DIN18599Building Building2, Boolean IsExistingBuilding1 )
		{
			foreach ( DIN18599DataModel.P0GeneralModel.P0Zone ZoneOriginal in Building1.Zones.Values )
			{
				CalculateResult( Building1, false, Building1.ResultsEnEV07.Q_p_exist, ZoneOriginal,
					ZoneOriginal.PrimaryEnergyNonRenewable, ZoneOriginal.ResultsEnEV07, IsExistingBuilding1 );
			}

			foreach ( DIN18599DataModel.P0GeneralModel.P0Zone ZoneCopy in Building2.Zones.Values )
			{
				CalculateResult( Building2, true, Building2.ResultsEnEV07.Q_p_max, ZoneCopy,
					ZoneCopy.PrimaryEnergyNonRenewable, ZoneCopy.ResultsEnEV07, IsExistingBuilding1 );
			}
		}

		/// <summary>
		/// Adds one zone's non-renewable primary energy per use to the building total
		/// p_primaryEnergy and stores it in the zone's p_EnergySummaryForEnEV. Zones that are not
		/// non-residential are skipped entirely. Each use counts only when the zone's consider flag
		/// is set, and every value is scaled by currSumFactor.
		/// </summary>
		private void CalculateResult( DIN18599Building Building, Boolean IsRef, ResultsEnEVPrimaryEnergy p_primaryEnergy, P0Zone curZone, P1EnergySummary p_EnergySummary,
			ResultsEnEVZone p_EnergySummaryForEnEV, Boolean IsExistingBuilding1 )
		{
			if ( !( curZone.ResultsParameterZone.bIsNonResidentialZone ) )
			{// nur für Nicht-Wohngebäude
				return;
			}

			Single curValue = (Single)0;

			// Cooling starts from the zone's own flag. For a cooled reference zone with one of the
			// listed profiles it is switched off below, so such a zone adds at most
			// humidification.
			Boolean usedCoolingFromProf = curZone.ResultsEnEV07.bConsiderCooling;
			Single currSumFactor = 1;
			// The factor is 1 for the original. For the reference of an existing building it is
			// 1.4, e.g. 200 for heating becomes 280.
			if ( IsRef )
			{
				if ( IsExistingBuilding1 )
				{
					currSumFactor = (Single)( 1.4 );
				}
				if ( curZone.ResultsParameterZone.IsCooled )
				{
					// Profile IDs must match exactly. An ID not in the list keeps the zone's own
					// cooling flag.
					switch ( curZone.BoundaryCondition.UserProfile.strObjectID )
					{
						case "u01_Single_Office": //1 Einzelbüro
						case "u02_office_small": //2 Großraumbüro (Klein)
						case "u03_office_big": //3 Großraumbüro (Groß)
						case "u08_classroom_school": // Unterrichtseinheit
						case "u18_auxiliary_spaces": //18 Nebenflächen / Flure
						case "u19_circulation_area": // Verkehrsflächen / Flure
						case "u10_bed_room": // Bettzimmer
						case "u16_toilet_sanitary_facilities": //16 Toiletten / Sanitätsräume
						case "u17_miscellaneous_lounge": //17 sonstige Aufenthaltsräume
						case "u20_storage_plant_archive": //20 Lagerräume/Technik/Archiv
						case "u31_sports_hall": //31 Sporthalle
						case "u32_parking_garage_private_office_use": //32 Garagen mit nicht öffentlichem Verkehr
						case "u33_parking_garage_public_use": //33 Garagen mit öffentlichem Verkehr
							usedCoolingFromProf = false;
							break;

						default:
							break;
					}
				}
			}

			if ( curZone.ResultsEnEV07.bConsiderHeating )
			{
			    // Each use is assigned to the zone but added to the building, so the building part
			    // becomes the sum over zones. A zone whose flag is off keeps whatever zone value
			    // it already had.
			    curValue = p_EnergySummary.GetTotalHeating() * currSumFactor;
				p_EnergySummaryForEnEV.Q_p_zone.fHeating = curValue;
				p_primaryEnergy.fHeating += curValue;
			}
			if ( usedCoolingFromProf )
			{
				// With steam considered, the cooling slot takes cooling plus humidification.
				// Without steam it takes cooling alone.
				if ( curZone.ResultsEnEV07.bConsiderSteam )
				{
					curValue = p_EnergySummary.GetTotalCoolingIncludingHumidification() * currSumFactor;
					p_EnergySummaryForEnEV.Q_p_zone.fCooling = curValue;
					p_primaryEnergy.fCooling += curValue;
				}
				else
				{
					curValue = p_EnergySummary.GetTotalJustCooling() * currSumFactor;
					p_EnergySummaryForEnEV.Q_p_zone.fCooling = curValue;
					p_primaryEnergy.fCooling += curValue;
				}
			}
			else
			{
				// When cooling is not used, humidification alone still goes into the cooling slot
				// if steam is considered. Otherwise nothing is added for cooling.
				if ( curZone.ResultsEnEV07.bConsiderSteam )
				{
					curValue = p_EnergySummary.GetTotalJustHumidification() * currSumFactor;
					p_EnergySummaryForEnEV.Q_p_zone.fCooling = curValue;
					p_primaryEnergy.fCooling += curValue;
				}

			}
			if ( curZone.ResultsEnEV07.bConsiderDHW )
			{
			    curValue = p_EnergySummary.GetTotalDHW() * currSumFactor;
				p_EnergySummaryForEnEV.Q_p_zone.fDHW = curValue;
				p_primaryEnergy.fDHW += curValue;
			}
			if ( curZone.ResultsEnEV07.bConsiderLigthing )
			{
			    curValue = p_EnergySummary.GetTotalLighting() * currSumFactor;
				p_EnergySummaryForEnEV.Q_p_zone.fLighting = curValue;
				p_primaryEnergy.fLighting += curValue;
			}
			if ( curZone.ResultsEnEV07.bConsiderAuxVentilation )
			{
			    curValue = p_EnergySummary.GetTotalVentilation() * currSumFactor;
				p_EnergySummaryForEnEV.Q_p_zone.fVentilation = curValue;
				p_primaryEnergy.fVentilation += curValue;
			}
			// Production comes from the building, not the zone, so it is assigned rather than
			// added. With several zones it is rewritten with the same value each time.
			p_primaryEnergy.fProd = Building.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * currSumFactor;

			// Both totals are recomputed after every zone, so the building total is current once
			// the last zone is done.
			p_EnergySummaryForEnEV.Q_p_zone.AddUp();
			p_primaryEnergy.AddUp();
		}

		/// <summary>
		/// Uses only the first heated zone of Building1 and the zone with the same ID in Building2.
		/// It scales their values by 1.1 for the original and by 1.1, or 1.54 for an existing
		/// building, for the copy. The results go into both the zone results and the building
		/// totals. Cooling is not taken from the calculation but from the cooled server and service
		/// areas entered for the building.
		/// </summary>
		private void Calc_Q_P_for_NR_simplified( DIN18599DataModel.P0GeneralModel.DIN18599Building Building1, DIN18599DataModel.P0GeneralModel.DIN18599Building Building2 )
		{
			DIN18599DataModel.P0GeneralModel.P0Zone HeatedZone = null;
			DIN18599DataModel.P0GeneralModel.P0Zone CopyHeatedZone = null;

			//find the first conditioned zone: This is our wohnzelle
			for ( int iTemp = 0; iTemp < Building1.Zones.Count; iTemp++ )
			{
				// Zones are reached by index and cast to P0Zone. The first heated one is used and
				// the search stops.
				if ( ( Building1.Zones[iTemp] as DIN18599DataModel.P0GeneralModel.P0Zone ).ResultsParameterZone.IsHeated ) //ResultParameterZone.IsConditioned ) is not used,
				{ // because for ReferenceBuilding idividual room cooling is not usefull
					HeatedZone = ( Building1.Zones[iTemp] as DIN18599DataModel.P0GeneralModel.P0Zone );
					break;
				}
			}

			if ( HeatedZone == null )
			{ // no conditioned Zone => QP values for Orginalbuilding and ReferenceBuilding are the same
				// Without a heated zone, both buildings' results are left as they are.
				return;
			}

			//research for non-residential buildings only. At least one heated area is mandatory for non-residential buildings.
			if ( !( HeatedZone.ResultsParameterZone.bIsNonResidentialZone ) )
			{
				return;
			}

			// The copy zone is looked up by the original zone's object ID. If it is not found,
			// nothing is written.
			CopyHeatedZone = Building2.GetZone( HeatedZone.strObjectID );

			if ( CopyHeatedZone == null )
			{
				return;
			}

			//definition of shortcuts
			ResultsEnEVPrimaryEnergy HeatedZoneTotalEnergy1 = Building1.ResultsEnEV07.Q_p_exist;
			// The 1 side writes into the original's Q_p_exist and zone results. The 2 side writes
			// into the copy's Q_p_max and zone results.
			DIN18599DataModel.P1Navigator.P1EnergySummary HeatedZoneEnergySummary1 = HeatedZone.PrimaryEnergyNonRenewable;
			ResultsEnEVPrimaryEnergy HeatedZoneEnergySummaryForEnEV1 = HeatedZone.ResultsEnEV07.Q_p_zone;

			ResultsEnEVPrimaryEnergy HeatedZoneTotalEnergy2 = Building2.ResultsEnEV07.Q_p_max;
			DIN18599DataModel.P1Navigator.P1EnergySummary CopyHeatedZoneEnergySummary1 = CopyHeatedZone.PrimaryEnergyNonRenewable;
			ResultsEnEVPrimaryEnergy CopyHeatedZoneEnergySummaryForEnEV1 = CopyHeatedZone.ResultsEnEV07.Q_p_zone;

			Single curValue = 0;

			// Factor 1.1 applies to every simplified value. For an existing building the copy also
			// takes 1.4, giving 1.54.
			Single TotalExtensionFactor = 1.1f;
			Single Copy_TotalExtensionFactor = TotalExtensionFactor;

			if ( Building1.InputEnEV.bIsExistingBuilding )
			{
				Copy_TotalExtensionFactor *= (Single)( 1.4 );
			}

			if ( HeatedZone.ResultsEnEV07.bConsiderHeating )
			{
			    curValue = HeatedZoneEnergySummary1.GetTotalHeating() * TotalExtensionFactor;
				// Unlike the exact path these are assignments, so this single zone alone defines
				// each building total.
				HeatedZoneTotalEnergy1.fHeating = HeatedZoneEnergySummaryForEnEV1.fHeating = curValue;
                curValue = CopyHeatedZoneEnergySummary1.GetTotalHeating() * Copy_TotalExtensionFactor;
				HeatedZoneTotalEnergy2.fHeating = CopyHeatedZoneEnergySummaryForEnEV1.fHeating = curValue;
			}
			// Cooling is rebuilt from zero and does not depend on the zone's cooling or steam
			// flags.
			curValue = 0;

			//check server rooms
			if ( ( Building1.InputEnEV.fAreaOfCooledServerRoom > 0.0001f ) )
			{
				// Server rooms count 650 per unit of area and service areas 50. For example, 10
				// and 100 give 6500 + 5000 = 11500, which becomes 12650 with 1.1. Areas up to
				// 0.0001 count as none.
				curValue = Building1.InputEnEV.fAreaOfCooledServerRoom * 650f;
			}
			//check service rooms
			if ( ( Building1.InputEnEV.fAreaOfCooledServiceArea > 0.0001f ) )
			{
				// A service area above 450, with a 0.01 tolerance, is reported as EnEV_Error_0006
				// but is still counted below.
				if ( Building1.InputEnEV.fAreaOfCooledServiceArea > 450f + 0.01f )
				{
					if ( null != myAdditionalInterfaces.theEvents )
					{
						myAdditionalInterfaces.theEvents.TriggerError( Building1.strObjectID, (short)ErrorCodes.EnEV_Error_0006, "EnEV_Error_0006", "", true );
					}
				}
				curValue += Building1.InputEnEV.fAreaOfCooledServiceArea * 50;
			}
			//apply extension factors
			HeatedZoneTotalEnergy1.fCooling = HeatedZoneEnergySummaryForEnEV1.fCooling = curValue * TotalExtensionFactor;
			HeatedZoneTotalEnergy2.fCooling = CopyHeatedZoneEnergySummaryForEnEV1.fCooling = curValue * Copy_TotalExtensionFactor;

			//DHW
			curValue = HeatedZoneEnergySummary1.GetTotalDHW() * TotalExtensionFactor;
			// DHW is always taken here, without checking the zone's DHW flag.
			HeatedZoneTotalEnergy1.fDHW = HeatedZoneEnergySummaryForEnEV1.fDHW = curValue;
			curValue = CopyHeatedZoneEnergySummary1.GetTotalDHW() * Copy_TotalExtensionFactor;
			HeatedZoneTotalEnergy2.fDHW = CopyHeatedZoneEnergySummaryForEnEV1.fDHW = curValue;



			//Lighting
			if ( HeatedZone.ResultsEnEV07.bConsiderLigthing )
			{
			    curValue = HeatedZoneEnergySummary1.GetTotalLighting() * TotalExtensionFactor;
				HeatedZoneTotalEnergy1.fLighting = HeatedZoneEnergySummaryForEnEV1.fLighting = curValue;
                curValue = CopyHeatedZoneEnergySummary1.GetTotalLighting() * Copy_TotalExtensionFactor;
				HeatedZoneTotalEnergy2.fLighting = CopyHeatedZoneEnergySummaryForEnEV1.fLighting = curValue;
			}

			//Ventilation
			if ( HeatedZone.ResultsEnEV07.bConsiderAuxVentilation )
			{
			    curValue = HeatedZoneEnergySummary1.GetTotalVentilation() * TotalExtensionFactor;
				HeatedZoneTotalEnergy1.fVentilation = HeatedZoneEnergySummaryForEnEV1.fVentilation = curValue;
                curValue = CopyHeatedZoneEnergySummary1.GetTotalVentilation() * Copy_TotalExtensionFactor;
				HeatedZoneTotalEnergy2.fVentilation = CopyHeatedZoneEnergySummaryForEnEV1.fVentilation = curValue;
			}

			//Production
			HeatedZoneTotalEnergy1.fProd = Building1.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * TotalExtensionFactor;
			// Each building's own production value is scaled by its own factor.
			HeatedZoneTotalEnergy2.fProd = Building2.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * Copy_TotalExtensionFactor;

			//Vecotirsation (Zusammenfassung)
			HeatedZoneTotalEnergy1.AddUp();
			// The four totals are recomputed only after all their parts are set.
			HeatedZoneEnergySummaryForEnEV1.AddUp();
			HeatedZoneTotalEnergy2.AddUp();
			CopyHeatedZoneEnergySummaryForEnEV1.AddUp();

			//H´T
			curValue = Building1.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_exist * TotalExtensionFactor;
			// The original's H_T' values, both exist and max for both groups, are scaled by 1.1
			// and written to both buildings. The copy's own values are replaced, not scaled.
			Building1.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_exist = curValue;
			Building2.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_exist = curValue;
			curValue = Building1.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_max * TotalExtensionFactor;
			Building1.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_max = curValue;
			Building2.ResultsEnEV07.H_T_BuildingPartsBelow19.fH_T_specific_max = curValue;
			curValue = Building1.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist * TotalExtensionFactor;
			Building1.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = curValue;
			Building2.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = curValue;
			curValue = Building1.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max * TotalExtensionFactor;
			Building1.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = curValue;
			Building2.ResultsEnEV07.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = curValue;
		}
		#endregion



		#region IBeldeRenBase Members

		/// <summary>
		/// Get the event handling object.
		/// Set in this version.
		/// </summary>
		/// <returns></returns>
		public DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling()
		{
			// Returns null when there are no interfaces or no handler.
			if ( ( null != myAdditionalInterfaces )
				&& ( null != myAdditionalInterfaces.theEvents )
				)
			{
				return myAdditionalInterfaces.theEvents;
			}

			return null;
		}


		/// <summary>
		/// Replace the event handler in the kernel of any version.
		/// </summary>
		/// <param name="pEventHandling">The new IDIN18599EventHandling to be used by the kernel.</param>
		public void ReplaceEventHandler( DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling )
		{
			// An EventHandling is taken as it is; any other implementation gets a new EventHandling that
			// passes it each warning and error.
			myAdditionalInterfaces.theEvents = EventHandling.ForHost(pEventHandling);
		}

		public DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters()
		{
			// Holds the database object that the constructor loaded.
			return myAdditionalInterfaces.theMethodParameters;
		}

		public DIN18599DataModel.DIN18599IO.IO GetIO()
		{
			return myAdditionalInterfaces.theIIO;
		}

		/// <summary>
		/// Used to identify the version of kernel.
		/// </summary>
		/// <returns></returns>
		public String GetKernelVersion()
		{
			// The version comes from the assembly. '?.' gives null when the assembly reports no
			// version, and concatenation turns that into an empty string.
			return "evdania for DIN V 18599\r\n" +
						"Northwind Energy Lab\r\n" +
						"Copyright: 2006\r\n" +
						"Version: " + GetType().Assembly.GetName().Version?.ToString();
		}

		/// <summary>
		/// Tries to free any resources used.
		/// </summary>
		public void ExitEngine()
		{
		}

		/// <summary>
		/// The navigator will call this.
		/// </summary>
		/// <returns>The AdditionalInterfaces of the Control.</returns>
		public AdditionalInterfaces GetAdditionalInterfaces()
		{
			return myAdditionalInterfaces;
		}

		/// <summary>
		/// The navigator will call this.
		/// </summary>
		/// <returns>The CalculatorInterfaces of the Control.</returns>
		public object GetCalculatorsInterfaces()
		{
			return myCalculators;
		}
		#endregion


		/// <summary>
		/// Computes ground heat transfer per EN ISO 13370 through the DIN13370 part. A building
		/// without interfaces is bound to this kernel first. One that already has interfaces keeps
		/// them.
		/// </summary>
		public Int16 CalculateHeatTransferToGroundDIN13370( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding )
		{
			//prepare if forgotten by client
			if ( pBuilding.AdditionalInterfaces == null )
			{
				pBuilding.AdditionalInterfaces = this.myAdditionalInterfaces;
			}

			//let the kernel do the job
			return ( myDIN13370ForKernel.CalculateHeatTransferToGroundDIN13370( pBuilding, true ) );
		}

		public DIN18599DataModel.P0GeneralModel.DIN18599Building NewBuilding()
		{
			// New buildings are bound to this kernel's shared interfaces from the start.
			return new DIN18599DataModel.P0GeneralModel.DIN18599Building( myAdditionalInterfaces );
		}

		public DIN18599DataModel.P0GeneralModel.DIN18599Building NewBuilding( String pID, String pName )
		{
			return new DIN18599DataModel.P0GeneralModel.DIN18599Building( pID, pName, myAdditionalInterfaces );
		}

		/// <summary>
		/// Binds a building to this kernel's shared interfaces, replacing any it had.
		/// calculateForEnEVInternal calls this for the original and for the clone.
		/// </summary>
		public void UpdateDataBaseAndReferences( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding )
		{
			pBuilding.AdditionalInterfaces = this.myAdditionalInterfaces;
		}

		/// <summary>
		/// A null source gives 0 and a null building gives the source's stored non-renewable
		/// factor. Otherwise the P1 calculator decides, using the building's results parameters.
		/// </summary>
		public Single GetPrimaryEnergyFactor( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P1EnergySource pESrc, TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor )
		{
			if ( null == pESrc )
			{
				return 0f;
			}

			if ( null == pBuilding )
			{
				return pESrc.ff_p_notRenewable;
			}

			return myCalculators.CalculatorP1.GetPrimaryEnergyFactor( pBuilding, pESrc, pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor );
		}

		/// <summary>
		/// A null source gives 0 and a null building gives the source's stored CO2 factor.
		/// Otherwise the P1 calculator decides for the building.
		/// </summary>
		public Single GetCO2EmissionFactor( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P1EnergySource pESrc )
		{
			if ( null == pESrc )
			{
				return 0f;
			}

			if ( null == pBuilding )
			{
				return pESrc.fCO2;
			}

			return myCalculators.CalculatorP1.GetCO2EmissionFactor( pBuilding, pESrc );
		}

		/// <summary>
		/// Sets the licence. Has no effect in this version.
		/// </summary>
		/// <param name="pLicenceString"></param>
		public void SetLicence( String pLicenceString )
		{
		}
	}
}
