using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P4Lighting;
using BeldeRen;
using DIN18599P1Calculator;

namespace IxroVex.P1CalculatorEnEV07
{
	/// <summary>
	/// P1CalculatorDIN18599_2012_09 enthält die Berechnung des DIN 18599 Teil 1 für die EnEV 2007.
	/// </summary>
	/// <remarks>
	/// Jede Klasse muss von der Basisklasse P1Calculator abgeleitet werden und die Funktionen so überschreiben.
	/// </remarks>
	internal class P1CalcEnEV07 : P1Calculator
	{
		public P1CalcEnEV07(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
			: base(pAdditionalInterfaces, pCalculatorsInterfaces)
		{
			CheckConsistency = new P1CheckConsistencyDIN18599_2012_09(pAdditionalInterfaces, pCalculatorsInterfaces);
		}
		//Teil 10
		internal override bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
		{
			return (false);
		}

		//Teil 7.2
		protected internal override void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
		{
		}
	}

	/// <summary>
	/// P1CheckConsistencyDIN18599_2012_09 enthält die Konsistenzprüfung des DIN 18599 Teil 1 für die EnEV 2007.
	/// </summary>
	/// <remarks>
	/// Jede Klasse muss von der Basisklasse P1CheckConsistency ableiten und die Funktionen so überschreiben.
	/// </remarks>
	internal class P1CheckConsistencyDIN18599_2012_09 : P1CheckConsistency
	{
		protected internal P1CheckConsistencyDIN18599_2012_09(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
			: base(pAdditionalInterfaces, pCalculatorsInterfaces)
		{
		}

		//Setzt die Ergebnisobjekte des Gebäudes und seiner Zonen zurück.
		protected internal override void ResetResultsBuilding(DIN18599Building pBuilding)
		{
			pBuilding.ResetBuildingResultObjects();
			
			pBuilding.ResultsEnEV07 = new DIN18599DataModel.EnEV.ResultsEnEVBuilding();
			foreach (P0Zone pZone in pBuilding.Zones.Values)
			{
				pZone.ResultsParameterZone = new DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter();
				pZone.ResultsEnEV07 = new DIN18599DataModel.EnEV.ResultsEnEVZone();
				pZone.ResultsEnEV09 = null;
				pZone.ResultsEnEV13 = new DIN18599DataModel.EnEV.ResultsEnEV09Zone();
				pZone.CheckConditioning();
			}
		}
		/// <summary>
		/// Überprüfung von Zonen (Geometrie, Nutzungen etc.) und Übernahme der Werte aus den Nutzungsprofilen.
		/// </summary>
        protected internal override void PrepareCalculationZonesAndGetValuesFromUserProfiles(DIN18599Building pBuilding)
		{
			foreach (P0Zone pZone in pBuilding.Zones.Values)
			{
				pZone.CheckIfTemperatureMustBeCalculatedInUncooledZones();
			}

			foreach (P0Zone pZone in pBuilding.Zones.Values)
			{
				pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation = new P3ResultsParameterMechanicalVentilationNonResidential();

				if (pZone.BoundaryCondition.UserProfile == null && theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.P0ProcessStateHandling.SolutionStepTypes.P1Calculator, "P1_Calculator_Error_0002", true);
				}
				if (pZone.BoundaryCondition.UserProfile != null)
				{
					pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;
				}
				CheckZoneGeometry(pBuilding, pZone, true); //Results-Objects werden hier festgelegt => Normnutzwert etc. muss vorhanden sein.
                pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = pZone.enumOperationModeHeatingOperatingTimes;
                pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = pZone.enumOperationModeHeatingNonOperatingTimes;

				if (pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
                    if (pZone.Geometry.fh_G > 4.0f)
                    {
                        pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.OperationModeHeating.IntermittedPartlyHeatedEnvelopeHeating;  //2.
                        pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.OperationModeHeating.IntermittedPartlyHeatedEnvelopeHeating;  //2.
                    }
                    else
                    {
                        pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.OperationModeHeating.ContinuousEnvelopHeating;  //1.;
                        pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.OperationModeHeating.ContinuousEnvelopHeating;  //1.;
                    }
				}
                if (pBuilding.IsReferenceBuilding)
                {
					if (pZone.ResultsParameterZone.bIsNonResidentialZone)
					{
						pZone.ZoneVentilation.enumAirTightness = (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_II; //Dichtheitsklasse II
					}
					else
					{
						pZone.ZoneVentilation.enumAirTightness = (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_II; //Dichtheitsklasse II
					}
                }

				GetValuesFromUserProfile(pBuilding, pZone); //Ermittlung der Werte aus dem Nutzungsprofil.

				DeterminePartialHeating(pBuilding, pZone); //Ermittlung der Teilbeheizung.
			}
        }
		/// <summary>
		/// Die Funktion ermöglicht die Festlegung des Primärenergiefaktors.
		/// </summary>
		protected internal override void GetTypeOfPrimaryEnergy(DIN18599Building pBuilding)
		{
            pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor = DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor.NonRenewable; //Standard: NonRenewable
		}
		/// <summary>
		/// Funktion prüft, ob alle erforderlichen Zonen-Geometrieparameter vorhanden sind. Dabei werden
		/// weitere Werte der Result-Objekte gesetzt.
		/// </summary>
		protected internal override bool CheckZoneGeometry(DIN18599Building pBuilding, P0Zone pZone, bool pAsError)
		{
			bool bAllOK = true;
			string strMissingParameter = "Folgende Elemente wurden nicht definiert: ";

			//bei Wohngebäuden genügt eine der beiden Flächen
			if (pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				if (pZone.Geometry.fA_NGF < 0.0001f)
				{
					strMissingParameter += "A_NGF, ";
					bAllOK = false;
				}
			}
			else
			{
				if ((pZone.Geometry.fA_NGF < 0.0001f) && (pZone.Geometry.fA_Wfl < 0.0001f))
				{
					strMissingParameter += "A_NGF oder A_N, ";
					bAllOK = false;
				}
			}

			if ((pZone.Geometry.fV_design < 0.0001f) && (pZone.Geometry.fV_e < 0.0001f))
			{
				strMissingParameter += "V oder V_e, ";
				bAllOK = false;
			}

			if (!bAllOK && (theAdditionalInterfaces.theEvents != null))
			{
				theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599DataModel.P0ProcessStateHandling.SolutionStepTypes.P0DataModel, "P0_DataModel_Warning_0013", strMissingParameter, pAsError);
			}

			if (pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
				pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
			}
			else
			{
				if (pZone.Geometry.fA_NGF < 0.0001f)
				{
					pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_Wfl * 1.1f;
				}
				else
				{
					pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
				}

				if (pZone.Geometry.fA_Wfl < 0.0001f)
				{
					pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_NGF / 1.1f;
				}
				else
				{
					pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
				}

				#region Berechnung der Nutzfläche nach Gleichung 3.69
				float fh_Raum = (float)2.8;//Die Raumhöhe des Gebäudes
				if (pZone.Geometry.fh_G > (float)0.1)
				{
					fh_Raum = pZone.Geometry.fh_G;
				}

				if ((fh_Raum < (float)2.5) || (fh_Raum > (float)3))
				{
					pZone.ResultsParameterZone.fA_N = (((float)1 / fh_Raum) - (float)0.04) * pZone.Geometry.fV_e;
				}
				else
				{
					pZone.ResultsParameterZone.fA_N = (float)0.32 * pZone.Geometry.fV_e;
				}
				#endregion //A_N
			}

			if (pZone.Geometry.fV_design < 0.0001f)
			{
				pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.8f;
			}
			else
			{
				pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
			}

			GetReferenceArea(pZone); //Ermitteln der Zugehörigen A_ref Fläche.
			return (bAllOK);
		}
		/// <summary>
		/// Ermitteln des Trinkwarmwasser-Nutzenergiebedarfs für das Referenzgebäude: wie für das Gebäude, einmal vor dem Rechenlauf
		/// (im Rechenlauf übergeht DetermineNetEnergyForDHW das Referenzgebäude).
		/// </summary>
		protected internal override void DetermineNetEnergyForDHWForRefBuilding(DIN18599Building pBuilding)
		{
			pBuilding.IsReferenceBuilding = false;
			base.DetermineNetEnergyForDHWForRefBuilding(pBuilding);
			pBuilding.IsReferenceBuilding = true;
		}
		/// <summary>
		/// Funktion setzt die Werte für Windgeschwindigkeiten und den n50-Wert fest.
		/// </summary>
		public void SetWindspeedValuesForUEbergreifendeBerechnung(DIN18599Building pBuilding, P0Zone pZone)
		{
			SetWindspeedValues(pBuilding, pZone);
			SetDefaultNaturalVentilationParameter(pBuilding, pZone);
		}
		/// <summary>
		/// Funktion setzt Werte für Windgeschwindigkeiten fest.
		/// </summary>
		internal void SetWindspeedValues(DIN18599Building pBuilding, P0Zone pZone)
		{
            pZone.ResultsParameterZone.fe_wind = (float)0.07;
            pZone.ResultsParameterZone.ff_wind = (float)15.0;
		}
		/// <summary>
		/// Funktion setzt den n50-Wert fest.
		/// </summary>
		internal void SetDefaultNaturalVentilationParameter(DIN18599Building pBuilding, P0Zone pZone)
		{
			if (pZone.ZoneVentilation.enumAirTightness == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Measured)
			{
				pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
			}
			else
			{
				pZone.ResultsParameterZone.fn_50 = theAdditionalInterfaces.theP2MethodParameters.Get_fn_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
			}
             
			if (pZone.ResultsParameterZone.fn_50 < 0.0001f)
			{
				pZone.ResultsParameterZone.fn_50 = 0f;
			}
		}
		/// <summary>
		/// Funktion ermöglicht die Festlegung des Klimatyps.
		/// </summary>
		protected internal override void GetClimaticZone(DIN18599Building pBuilding)
		{
            pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
		}
	}
}
