using System;

using DIN18599P1Calculator;

namespace BrivaLio.P1CalculatorEnEV09
{
	/// <summary>
	/// Konsistenzprüfung und Vorbereitung der Zonen für die Berechnung nach EnEV 2009.
	/// </summary>
	internal class P1CheckConsistencyEnEV09 : P1CheckConsistency
	{
		protected internal P1CheckConsistencyEnEV09( BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces,pCalculatorsInterfaces)
		{
		}

		/// <summary>
		/// Vorgeben der Art des zu verwendenden Primärenergiefaktors.
		/// </summary>
		/// <param name="pBuilding">Gebäude</param>
		protected internal override void GetTypeOfPrimaryEnergy( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			// Vorgabe des Typs des zu verwendenden Primärenergiefaktors:
			pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor=DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor.NonRenewable;
		}

		/// <summary>
		/// Rückschreiben bzw. Zurücksetzen der Ergebnisse in den Variablen da dies bei der Initialisierung der Variablen nicht automatisch passiert.
		/// </summary>
		/// <param name="pBuilding">Gebäude</param>
		protected internal override void ResetResultsBuilding( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			// Results are not reset automatically when the variables are initialised, so they are
			// rebuilt here for every run. Only the EnEV 2009 result objects are created; the 2007
			// and 2013 ones are set to null.
			pBuilding.ResetBuildingResultObjects();

			pBuilding.ResultsEnEV09=new DIN18599DataModel.EnEV.ResultsEnEV09Building();

			foreach( DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
			{
				zone.ResultsParameterZone=new DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter();
				zone.ResultsEnEV07=null;
				zone.ResultsEnEV09=new DIN18599DataModel.EnEV.ResultsEnEV09Zone();
                zone.ResultsEnEV13 = null;

				// Conditioning is evaluated after the zone results are recreated, so its outcome
				// is stored in the new result object.
				zone.CheckConditioning();
			}
		}

        // ReSharper disable once CyclomaticComplexity
        /// <summary>
		/// Vor- und Nachbereitende Arbeiten, die für die weitere Berechnung notwendig sind, sowie das Übertragen von
		/// Werten aus den Nutzungsprofilen in die Berechnungsvariablen.
		/// Defaultwerte für nicht vorhandene Eingabegrössen werden hier ergänzt.
		/// </summary>
		/// <param name="pBuilding">Gebäude</param>
		protected internal override void PrepareCalculationZonesAndGetValuesFromUserProfiles(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			// The temperature check runs for all zones before any zone is prepared in the loop
			// below.
			foreach( DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
			{
				zone.CheckIfTemperatureMustBeCalculatedInUncooledZones();
			}

			foreach( DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
			{
					// Ventilation result objects are recreated on every run, so no values carry
					// over from an earlier calculation.
					foreach( DIN18599DataModel.P6ResidentialVentilation.P6RVDomain d in zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
					{
						d.ResultsParameterRVDomain=new DIN18599DataModel.P6ResidentialVentilation.P6RVDomainResultsParameter();
					}

					zone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation=new DIN18599DataModel.P3AirConditioning.P3ResultsParameterMechanicalVentilationNonResidential();

				if( zone.BoundaryCondition.UserProfile == null)
				{
					if( theAdditionalInterfaces.theEvents != null)
						theAdditionalInterfaces.theEvents.TriggerError( pBuilding.strObjectID, zone.strObjectID, zone.strName, 23, "P1_Calculator_Error_0002", true);
				}
				else
				{
					zone.ResultsParameterZone.bIsNonResidentialZone=zone.BoundaryCondition.UserProfile.bIsNonResidential;
				}

				// Prüfen ob das Geometriemodell vollständig ist: (wird auch vom P2Prozessor gemacht, ist aber dort nur eine Warnung)
				CheckZoneGeometry(pBuilding, zone, true);

                // The zone's own heating modes are copied first as defaults. The branches below
                // may overwrite them.
                zone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = zone.enumOperationModeHeatingOperatingTimes;
                zone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = zone.enumOperationModeHeatingNonOperatingTimes;

				if( zone.ResultsParameterZone.bIsNonResidentialZone)
				{
					// Übergabe der Betriebsarten Heizung:
					float fRoomHeightToDetermineReferenceHeatingSystem=zone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;
					// A room height of zero or almost zero counts as not entered, and the zone's
					// storey height h_G is used instead.
					if (fRoomHeightToDetermineReferenceHeatingSystem<0.0001f)
					{
						fRoomHeightToDetermineReferenceHeatingSystem=zone.Geometry.fh_G;
					}
					// Non-residential rooms higher than 4 m are heated constantly without night
					// setback. Lower rooms, including the fallback to h_G when no height is given,
					// are heated intermittently. This overrides the modes copied from the zone
					// just above.
					if (fRoomHeightToDetermineReferenceHeatingSystem>4f)
					{
						// für NWG der Art 2 (Lagern und Produzieren ohne dauerhafte manuelle Tätigkeiten):
						zone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.ConstantTemperatureWithoutNightReduction);		// Konstante Betriebsweise ohne Nachtabsenkung
						zone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.ConstantTemperatureWithoutNightReduction);		// Konstante Betriebsweise ohne Nachtabsenkung
					}
					else
					{
						// für NWG der Arten 1 und 3:
						zone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.IntermittentHeating);			// Intermittierende Beheizung
						zone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.IntermittentHeating);			// Intermittierende Beheizung
					}
				}
				else
				{
					// Only the two named residential profile IDs change the heating mode. Any
					// other residential profile keeps the modes copied from the zone.
					if( zone.BoundaryCondition.strUserProfileID == "w01_ResidentialBuilding_EFH")		// EFH			per Default
					{
						zone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.ConstantTemperatureWithoutNightReduction);
						zone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.ConstantTemperatureWithoutNightReduction);
					}
					if( zone.BoundaryCondition.strUserProfileID == "w02_ResidentialBuilding_MFH")	// MFH
					{
						zone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.IntermittentHeating);
						zone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes=(short)(DIN18599DataModel.DIN18599Enumerations.P8Enums.OperationModeHeating.IntermittentHeating);
					}
				}

                // For the reference building, both residential and non-residential zones get
                // air-tightness category 1. Buildings extended under Article 9 Chapter 5 keep
                // their own value.
                if (pBuilding.IsReferenceBuilding 
                    && !pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        zone.ZoneVentilation.enumAirTightness = 1;  // NWG:  Nr 1 = Fenster oder Tür mit bisher keiner oder nicht anerkannter n_50-Prüfung ; 
                    }
                    else
                    {
                        zone.ZoneVentilation.enumAirTightness = 1;  // Wert 4 wird nicht mehr verwendet, deshalb alle = 1
                    }

                }

				// This must come after CheckZoneGeometry, because the internal-loads step divides
				// by fV and fA_B, which are set there.
				GetValuesFromUserProfile(pBuilding, zone);

				// Teilbeheizung vorbereiten:
				DeterminePartialHeating(pBuilding, zone);
			}
		}

		/// <summary>
		/// Prüfen, ob die die Zone mit Werten gefüllt ist oder ob vielleicht noch Werte fehlen.
		/// Dabei wird ggf. auch eine Warnung generiert.
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pZone"></param>
		/// <param name="pAsError"></param>
		/// <returns>Liefert true, wenn die notwendigen Werte vorhanden sind.</returns>
		protected internal override bool CheckZoneGeometry(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, bool pAsError)
		{
			bool bRetVal=true;
			string message="Folgende Elemente wurden nicht definiert: ";

			if( pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				// bei einer nicht-Wohn-Zone wird alternativ V benötigt:
				if( pZone.Geometry.fA_NGF < 0.0001f)
				{
					message+="A_NGF, ";
					bRetVal=false;
				}
				// A non-residential zone needs only one of V_design and V_e. The error is raised
				// only when both are missing.
				if( pZone.Geometry.fV_design < 0.0001f  &  pZone.Geometry.fV_e < 0.0001f)
				{
					message+="V oder V_e, ";
					bRetVal=false;
				}
			}
			else
			{
				// bei einer Wohn-Zone wird die Gesamt-Wohnungs-Geometrie benötigt.
				if( pZone.Geometry.fV_e < 0.0001f)
				{
					message+="V_e, ";
					bRetVal=false;
				}
				if( pZone.Geometry.fh_G < 0.0001f)
				{
					message+="h_G, ";
					bRetVal=false;
				}
				if( pZone.Geometry.sn_G < 1)
				{
					message+="n_G, ";
					bRetVal=false;
				}
				// A residential zone needs at least one of A_NGF and A_Wfl. The missing one is
				// derived further down.
				if( pZone.Geometry.fA_NGF < 0.0001f  &  pZone.Geometry.fA_Wfl < 0.0001f)
				{
					message+="A_NGF oder A_Wfl, ";
					bRetVal=false;
				}

			}
			// Missing geometry is reported, but the derivation below still runs, so zero values
			// can flow on. pAsError decides whether the event counts as an error or a warning.
			if( bRetVal==false)
			{
				if( theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerError( pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 0, "P0_DataModel_Warning_0013", message, pAsError);
			}

			// 1. Schritt: hier werden die zu verwendenden Größen konsistent ergänzt. (Es wird erzwungen, dass alle jetzt verwendeten Größen an allen Stellen im Recher gleich sind)
			// Im Normalfall sollte hier nichts mehr passieren. Das Ergebniss ergibt sich aus dem P2Prozessor.
			if( pZone.ResultsParameterZone.bIsNonResidentialZone)		// NWG
			{
				if( pZone.Geometry.fV_design < 0.0001f)
				{
                    // Without a design volume, the net volume for non-residential zones is derived
                    // from the gross volume. Example: V_e 1000 m³ gives 800 m³.
                    pZone.ResultsParameterZone.fV=pZone.Geometry.fV_e * 0.8f;
				}
				else
				{
					pZone.ResultsParameterZone.fV=pZone.Geometry.fV_design;
				}

				pZone.ResultsParameterZone.fA_NGF=pZone.Geometry.fA_NGF;
				pZone.ResultsParameterZone.fA_Wfl=pZone.Geometry.fA_Wfl;
			}
			else			// WG
			{
				if( pZone.Geometry.fV_design < 0.0001f)
				{
                    // The building-wide count of full storeys takes precedence over the zone's
                    // storey count. The zone value is used only when the building value is below
                    // 1.
                    short sn_GLocal=pBuilding.InputEnEV.sn_G_FullFloors;		// temporäre Speichervariable
					if( sn_GLocal < 1)
					{
						sn_GLocal=pZone.Geometry.sn_G;
					}
					// Up to three storeys the net volume is 0.76 × V_e, and above that 0.8 × V_e.
					// Example: V_e 1000 m³ gives 760 m³ or 800 m³.
					if( sn_GLocal<=3)
					{
						pZone.ResultsParameterZone.fV=pZone.Geometry.fV_e * 0.76f;
					}
					else
					{
						pZone.ResultsParameterZone.fV=pZone.Geometry.fV_e * 0.8f;
					}
				}
				else
				{
					pZone.ResultsParameterZone.fV=pZone.Geometry.fV_design;
				}
				// The two residential areas are each derived from the other at a ratio of 1.1.
				// Example: A_Wfl 100 m² gives A_NGF 110 m². If both are zero, both stay zero; the
				// check above reports that case.
				if( pZone.Geometry.fA_NGF < 0.0001f)
				{
					pZone.ResultsParameterZone.fA_NGF=pZone.Geometry.fA_Wfl * 1.1f;
				}
				else
				{
					pZone.ResultsParameterZone.fA_NGF=pZone.Geometry.fA_NGF;
				}
				if( pZone.Geometry.fA_Wfl < 0.0001f)
				{
					// This reads the input value Geometry.fA_NGF, not the value derived on line
					// 241.
					pZone.ResultsParameterZone.fA_Wfl=pZone.Geometry.fA_NGF / 1.1f;
				}
				else
				{
					pZone.ResultsParameterZone.fA_Wfl=pZone.Geometry.fA_Wfl;
				}
				// Outside the 2.5–3.0 m storey height band, A_N comes from the height-dependent
				// formula. Example: h_G 2.0 m gives (0.5 − 0.04) × V_e = 0.46 × V_e. Inside the
				// band the fixed factor 0.32 applies. h_G of zero divides by zero here; the check
				// above only reports it.
				if( pZone.Geometry.fh_G < 2.5f  ||  pZone.Geometry.fh_G > 3.0f)
				{
					pZone.ResultsEnEV09.fA_N=(1.0f/pZone.Geometry.fh_G-0.04f)*pZone.Geometry.fV_e;
				}
				else
				{
					pZone.ResultsEnEV09.fA_N=0.32f*pZone.Geometry.fV_e;
				}
			}
			// This must come after fA_NGF and fA_Wfl are set, because the reference area is copied
			// from them.
			GetReferenceArea(pZone);

			return bRetVal;
		}

		/// <summary>
		/// Die Zonen-Bezugsfläche muss aus pZone.ResultsParameterZone.bIsNonResidentialZone ermittelt werden.
		/// </summary>
		/// <param name="pZone"></param>
		protected internal override void GetReferenceArea(DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			if( pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				pZone.ResultsParameterZone.fA_B=pZone.ResultsParameterZone.fA_NGF;
			}
			else
			{
				pZone.ResultsParameterZone.fA_B=pZone.ResultsParameterZone.fA_Wfl;
			}
		}

		/// <summary>
		/// Ermitteln des Trinkwarmwasser-Nutzenergiebedarfs für das Referenzgebäude
		/// </summary>
		/// <param name="pBuilding"></param>
		protected internal override void DetermineNetEnergyForDHWForRefBuilding( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{ 
			// Operating days for all zones are set before any hot-water demand is calculated. This
			// is needed because a zone can take demand from another zone and uses that zone's
			// d_nutz. Zones skipped under Article 9 Chapter 5 are left out of both loops.
			foreach( DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
			{
				if( !zone.ResultsEnEV09.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
				{
					DetermineOperatingDays( pBuilding, zone);
				}
			}
			foreach( DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
			{
				if( !zone.ResultsEnEV09.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
				{
					DetermineNetEnergyForDHW(pBuilding, zone);
				}
			}
		}

		/// <summary>
		/// übertragen der Werte aus dem pZone.BoundaryCondition.UserProfile in die Rechenvariablen
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pZone"></param>
		protected internal override void GetValuesFromUserProfile( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition bc=pZone.BoundaryCondition;

			// Kontrolle, ob alle Nutzungsarten enthalten sind.
			if( bc.UserProfile==null)
			{
				if( pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				{
					pZone.ResultsParameterZone.IsNeitherHeatedNorCooled=true;
				}
				else
				{
					if( theAdditionalInterfaces.theEvents != null)
						theAdditionalInterfaces.theEvents.TriggerError( pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 23, "P1_Calculator_Error_0002", true);
				}
			}
			else
			{
				pZone.ResultsParameterZone.bIsNonResidentialZone=pZone.BoundaryCondition.UserProfile.bIsNonResidential;
			}

			// Sollwertfestlegung:
			GetSetpointTemperature(pZone);

			// Betriebstage:
			if( pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
			{
				if( pBuilding.IsReferenceBuilding)
				{
					if( pZone.ResultsEnEV09.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
					{
						DetermineOperatingDays(pBuilding, pZone);
					}
				}
				else
				{
					DetermineOperatingDays(pBuilding, pZone);
				}
			}
			else
			{
				if( ! pBuilding.IsReferenceBuilding)
				{
					DetermineOperatingDays(pBuilding, pZone);
				}
			}

			// Interne Lasten und Luftwechselrate:
			DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);
		}

		
		/// <summary>
		/// Ermitteln des Trinkwarmwasser-Nutzenergiebedarfs der Zone
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pZone"></param>
		protected internal override void GetDHWDemand( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			// This uses the same selection of zones as the operating days in
			// GetValuesFromUserProfile, so d_nutz is already filled when the demand is multiplied
			// by it.
			if( pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
			{
				if( pBuilding.IsReferenceBuilding)
				{
					if( pZone.ResultsEnEV09.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
					{
						DetermineNetEnergyForDHW(pBuilding, pZone);
					}
				}
				else
				{
					DetermineNetEnergyForDHW(pBuilding, pZone);
				}
			}
			else
			{
				if( ! pBuilding.IsReferenceBuilding)
				{
					DetermineNetEnergyForDHW(pBuilding, pZone);
				}
			}
		}

		/// <summary>
		/// Ermitteln der betriebstage
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pZone"></param>
		protected internal override void DetermineOperatingDays( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			// Fängt auch Nicht-beheizte NWG-Zonen ab (unbeheizte FGH-Zonen werden vorher bereits abgefangen)
			if( pZone.ResultsParameterZone.IsNeitherHeatedNorCooled  &  pZone.BoundaryCondition.UserProfile==null)
			{
				return;
			}

			DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition bc=pZone.BoundaryCondition;

			// Betriebstage:
			float fd_nutz_per_a;
			float fd_nutz;
			float fd_we;
			float fa_we;
			float fd_Monthdays;
			// The building's main-use profile replaces the zone's own profile only when the zone
			// asks for it and a main profile exists. Otherwise the zone profile is used, so the
			// zone profile must then be non-null.
			if( pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding &
				pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
			{
				fd_nutz_per_a=pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a / 365f;
			}
			else
			{
				fd_nutz_per_a=bc.UserProfile.fd_nutz_a / 365f;
			}
			// This is the number of non-operating days per week, derived from the annual share of
			// operating days. Example: 250 operating days gives 250/365 = 0.685, so (1 − 0.685) ×
			// 7 ≈ 2.21 days.
			fa_we=(1f-fd_nutz_per_a) * 7f;

			pZone.bHasNonOperatingTimes=false;
			for( short i=0; i < 12; i++)
			{
				fd_Monthdays=DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth() [i];
				// The annual share is spread over each month's day count. Example: January with 31
				// days at 0.685 gives d_nutz ≈ 21.2 and d_we ≈ 9.8. d_nutz and d_we always add up
				// to the month's days.
				fd_nutz=fd_nutz_per_a * fd_Monthdays;
				fd_we=fd_Monthdays - fd_nutz;
				pZone.ResultsParameterZone.d_nutz[i]=fd_nutz;
				pZone.ResultsParameterZone.d_we[i]=fd_we;
				pZone.ResultsParameterZone.a_we[i]=fa_we;
				// bHasNonOperatingTimes becomes true if any month has non-operating days. A
				// profile with 365 operating days leaves it false.
				if( fd_we > 0f)
				{
					pZone.bHasNonOperatingTimes=true;
				}
			}
			// This uses the same condition as the day calculation above, so the daily times and
			// the operating days always come from the same profile.
			if( pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding &
				pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
			{
				pZone.ResultsParameterZone.ft_h_op_d=pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_h_op_d;
				pZone.ResultsParameterZone.ft_day=pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_day;
				pZone.ResultsParameterZone.ft_night=pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_night;
				pZone.ResultsParameterZone.fd_nutz_a=pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a;
				pZone.ResultsParameterZone.fd_op_a=pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_op_a;
				pZone.ResultsParameterZone.ft_nutz_d=pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_nutz_d;
				pZone.ResultsParameterZone.ft_v_op_d=pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_v_op_d;
			}
			else
			{
				pZone.ResultsParameterZone.ft_h_op_d=bc.UserProfile.ft_h_op_d;
				pZone.ResultsParameterZone.ft_day=bc.UserProfile.ft_day;
				pZone.ResultsParameterZone.ft_night=bc.UserProfile.ft_night;
				pZone.ResultsParameterZone.fd_nutz_a=bc.UserProfile.fd_nutz_a;
				pZone.ResultsParameterZone.fd_op_a=bc.UserProfile.fd_op_a;
				pZone.ResultsParameterZone.ft_nutz_d=bc.UserProfile.ft_nutz_d;
				pZone.ResultsParameterZone.ft_v_op_d=bc.UserProfile.ft_v_op_d;
			}
		}

		/// <summary>
		/// Bestimmung der internen Lasten und der Luftwechselrate.
		/// </summary>
		/// <param name="pBuild"></param>
		/// <param name="pZone"></param>
		protected internal override void DetermineInternalLoadsAndExternalAirFlow(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			if( pZone.BoundaryCondition.UserProfile==null)
			{
				return;		//  Abfangen von U20-Zonen und ähnlichem.
			}

			float fqI_p=0f;
			float fqI_fac=0f;

			float fn_nutz=0f;
			float fVdot_a=0f;

			DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition bc=pZone.BoundaryCondition;
			DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile up=bc.UserProfile;

			if( bc.alPartialUse.Count > 0)
			{
				float fArea_total=pZone.ResultsParameterZone.fA_B;
				float fArea_remaining=fArea_total;

				float ffq_I_fac;
				float ffq_I_p;
				float ffVdot_a;
				float ffactor;

                if(!up.bIsNonResidential)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, 19, "P10_DataModel_Error_0002", true);
                }
				foreach( DIN18599DataModel.P10BoundaryConditions.P10PartialUse partUse in bc.alPartialUse)
				{
					if( !partUse.UserProfile.bIsNonResidential)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, 19, "P10_DataModel_Error_0002", true);
                    }

					// fArea_remaining is reduced before the check. The error therefore fires as
					// soon as the running sum of partial areas reaches the zone area, even if it
					// reaches it exactly.
					fArea_remaining -= partUse.fArea;
					if( fArea_remaining < 0.0001f)
					{
                        // Die Fläche der Nutzungsanteile ist größer als die Fläche der Zone.
						if (theAdditionalInterfaces.theEvents != null)
							theAdditionalInterfaces.theEvents.TriggerError( pBuild.strObjectID, pZone.strObjectID, pZone.strName, 19, "P10_DataModel_Error_0001", true);
					}
					// Each partial use is weighted by its share of the zone's reference area.
					// Example: with A_B 100 m² and a 30 m² partial use, the factor is 0.3.
					ffactor=partUse.fArea / fArea_total;

					ffq_I_p=GetInternalGainsForPersons( bc, partUse.UserProfile);
					ffq_I_fac=GetInternalGainsForFacilities( bc, partUse.UserProfile);
					ffVdot_a=GetExternalAirFlowNonResidential( pBuild, pZone, bc, partUse.UserProfile);
					fqI_p+=ffq_I_p * ffactor;
					fqI_fac+=ffq_I_fac * ffactor;
					fVdot_a+=ffVdot_a * ffactor;
				}
				// The main profile gets whatever area the partial uses leave over. Example: 100 m²
				// minus 30 m² gives 70 m², so its factor is 0.7. If the partial uses exceed A_B,
				// this factor becomes negative and the error above has already been raised.
				ffactor=fArea_remaining / fArea_total;
				ffq_I_p=GetInternalGainsForPersons( bc, up);
				ffq_I_fac=GetInternalGainsForFacilities( bc, up);
				ffVdot_a=GetExternalAirFlowNonResidential( pBuild, pZone, bc, up);
				fqI_p+=ffq_I_p * ffactor;
				fqI_fac+=ffq_I_fac * ffactor;
				fVdot_a+=ffVdot_a * ffactor;

			}
			else
			{
				fqI_p=GetInternalGainsForPersons( bc, up);
				fqI_fac=GetInternalGainsForFacilities( bc, up);
				if( up.bIsNonResidential)
				{
					fVdot_a=GetExternalAirFlowNonResidential( pBuild, pZone, bc, up);
				}
				else
				{
					fn_nutz=Get_n_nutzResidential( pBuild, pZone, bc, up);
					// Residential profiles give an air change rate in 1/h. It is converted to the
					// same m³/(m²h) basis as the non-residential airflow. Example: 0.55 1/h × V
					// 300 m³ / A_B 100 m² gives 1.65 m³/(m²h).
					fVdot_a=fn_nutz * pZone.ResultsParameterZone.fV / pZone.ResultsParameterZone.fA_B;
				}
			}

			// aktuelles Berechnungsergebnis schreiben:
			pZone.ResultsParameterZone.fq_I_p=fqI_p;
			pZone.ResultsParameterZone.fq_I_fac=fqI_fac;
			pZone.ResultsParameterZone.fq_I=fqI_p + fqI_fac;
			pZone.ResultsParameterZone.fVdot_a=fVdot_a;

			// Turns the area-related outdoor airflow back into an air change rate, so fn_nutz
			// holds a rate for every zone type. Example: 2 m³/(m²h) × A_B 100 m² / V 300 m³ gives
			// 0.67 1/h. For a residential zone without partial uses this returns the
			// Get_n_nutzResidential value, because line 544 divided by the same A_B and V. fV and
			// fA_B must be non-zero here; they are set in CheckZoneGeometry and GetReferenceArea.
			pZone.ResultsParameterZone.fn_nutz=fVdot_a * pZone.ResultsParameterZone.fA_B / pZone.ResultsParameterZone.fV;

		}		//Ende von DetermineInternalLoadsAndExternalAirFlow



		/// <summary>
		/// Ermittelt die internen Lasten der Personen.
		/// </summary>
		/// <param name="pBC">Die Einstellungen in pBC können berücksichtigt werden.</param>
		/// <param name="pUP">Die heranzuziehenden Werte sind in pUP zu finden.</param>
		/// <returns>Rückgabewert in [W/m²]</returns>
		protected internal override float GetInternalGainsForPersons( DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
			return pUP.fq_I_p;
		}

		/// <summary>
		/// Ermittelt die internen Lasten aus Beleuchtung und Geräten.
		/// </summary>
		/// <param name="pBC">Die Einstellungen in pBC können berücksichtigt werden.</param>
		/// <param name="pUP">Die heranzuziehenden Werte sind in pUP zu finden.</param>
		/// <returns>Rückgabewert in [W/m²]</returns>
		protected internal override float GetInternalGainsForFacilities(DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
			// Interne Gewinne durch Feste Installationen:
			if( pUP.bIsNonResidential  ||
				pUP.bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse==false)
			{
				// The alternative facility gain is used only when it is requested and the profile
				// value differs from −1, which marks it as not set.
				if( pBC.bUseAlternativeValueForInternalGainsDueToFacilities  &
					! DIN18599DataModel.DIN18599Utilities.Utilities.CompareFloats3( pUP.fq_I_fac_Alternative, -1f))
				{
					return pUP.fq_I_fac_Alternative;
				}
				return pUP.fq_I_fac;
			}
			return 0f;
		}

		/// <summary>
		/// Ermittelt den Außenluftvolumenstrom für Nichtwohngebäude aus dem Nutzungsprofil.
		/// Beachte!!!: Es wird nicht durch das Volumen geteilt.
		/// </summary>
		/// <param name="pBuild"></param>
		/// <param name="pZone"></param>
		/// <param name="pBC">Die Einstellungen in pBC können berücksichtigt werden.</param>
		/// <param name="pUP">Die für die Lüftung heranzuziehenden Werte sind in pUP zu finden.</param>
		/// <returns>Rückgabewert in [m³ / (m² Stunde)]</returns>
		protected internal override float GetExternalAirFlowNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
			return pUP.fV_dot_a;
		}

		/// <summary>
		/// Ermittelt den Luftwechsel für Wohngebäude.
		/// Return ist der Durchschnitte Luftwechsel [1/Stunde]
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pZone"></param>
		/// <param name="pBC">Die Einstellungen in pBC können berücksichtigt werden.</param>
		/// <param name="pUP">Die für die Lüftung heranzuziehenden Werte sind in pUP zu finden.</param>
		/// <returns>Rückgabewert in [1/Stunde]</returns>
		protected internal override float Get_n_nutzResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
			float fn_nutz;
			// The reference building always uses a fixed 0.55 1/h. A demand-dependent rate applies
			// only to ventilated zones whose residential system is marked demand-dependent.
			if( pBuilding.IsReferenceBuilding)
			{
				fn_nutz=0.55f;
			}
			else
			{
 				// Achtung: Für Wohngebäude wird mit dem Nutzungsprofil für die gesamte Wohnung gerechnet auch wenn die Zone nur einen teil der Wohnung darstellt.
				if(! pZone.ResultsParameterZone.IsVentilated)
				{
					fn_nutz=pUP.fn_nutz;
				}
				else
				{
					if( pBC.bIsResidentialVentilationSystemIsDemandDepending)
					{
						fn_nutz=pUP.fn_nutz_demand_depending;
					}
					else
					{
						fn_nutz=pUP.fn_nutz;
					}
				}
			}
			return fn_nutz;
		}


		/// <summary>
		/// Ermittlung des Trinkwarmwasser-Nutzenergiebedarf nach DIN V 4701-10:2003-08, Beiblatt 1 Tabelle B.14
		///                                                       DIN EN 15316-3-2:2007, Umrechnung des spez. Trinkwasserbedarfs
		///                                                       und nach DIN V 18599-8:2007, Tabelle 7 (Standardwert der Trinkwassererwärmung)
		/// </summary>
		/// <param name="pBuild"></param>
		/// <param name="pZone"></param>
		protected internal override void DetermineNetEnergyForDHW( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			// Zonen ohne Nutzungsprofil werden abgefangen
			if( pZone.BoundaryCondition.UserProfile==null)
			{
				return;
			}

			float fq_w_b_Local=0f;
			DIN18599DataModel.P0GeneralModel.P0MonthlyValue Q_w_b=pZone.ResultsParameterZone.fQ_w_b;

			// The simplified non-residential method replaces all profile-based hot-water demand.
			// Both the daily and the monthly values are reset first, so only the building-type
			// value remains.
			if( pBuild.ResultsEnEV09.bSimplifiedCalculationForNRBuildingsIsApplied)
			{
				// vereinfachtes Verfahren für Nicht-Wohngebäude
				pZone.ResultsParameterZone.fQ_w_b_d=0f;
				for( short i=0; i < 12; i++)
				{
					Q_w_b[i]=0f;
				}

                switch (pBuild.InputEnEV.enumBuildingTypesForSimplifiedCalculation)
                {
                    case (int)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuilding:
                    case (int)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithBusiness:
                    case (int)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant:
                        // Office types use the number of restaurant seats, so with zero seats
                        // their demand is zero. Building types not listed here leave the demand at
                        // zero.
                        fq_w_b_Local = 1.5f * pBuild.InputEnEV.iNumberOfSeatsForOfficeBuildingsWithRestaurant;// 1,5 kWh/d pro Sitzplatz nach DIN18599-8:2007-02, Abschnitt 4.2.1
                        break;

                    case (int)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.School:
                        if (pBuild.InputEnEV.bSchoolBuildingWithShowers)
                        {
                            fq_w_b_Local = 0.25f * pZone.ResultsParameterZone.fA_NGF;
                        }
                        else
                        {
                            fq_w_b_Local = 0.085f * pZone.ResultsParameterZone.fA_NGF;
                        }
                        break;

                    case (int)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Hotel:
                        fq_w_b_Local = 0.25f * pZone.ResultsParameterZone.fA_NGF;
                        break;

                    case (int)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Gym:
                        fq_w_b_Local = 0.03f * pZone.ResultsParameterZone.fA_NGF;
                        break;
                }

				pZone.ResultsParameterZone.sn_sp=1;
				pZone.ResultsParameterZone.fQ_w_b_d+=fq_w_b_Local;
				for( short i=0; i < 12; i++)
				{
					// Monthly demand is the daily demand times the operating days of that month.
					// Example: 3 kWh/d × 21.2 days gives 63.6 kWh.
					Q_w_b[i]+=fq_w_b_Local * pZone.ResultsParameterZone.d_nutz[i];
				}

				// In this early return, AddUp is also called before fValue is read.
				Q_w_b.AddUp();
				pZone.ResultsParameterZone.HasDHWDemand=Q_w_b.fValue > 0f;
				return;
			}


			// sn_sp starts at 0. It is raised to the highest value among the demands that apply.
			pZone.ResultsParameterZone.sn_sp=0;

			if( pZone.BoundaryCondition.UserProfile.bIsNonResidential)
			{
				// für alle Nicht-Wohngebäude: Anschluß des Nutzenergiebedarfs für Trinkwarmwasser
				pZone.ResultsParameterZone.fQ_w_b_d=0f;
				if( pZone.BoundaryCondition.alDHWDemand == null)
				{
					return;
				}
				else
				{
					// With no own demands and no demands from other zones, the zone stays at zero
					// demand and HasDHWDemand is not updated.
					if( pZone.BoundaryCondition.alDHWDemand.Count == 0  &  pZone.BoundaryCondition.alDHWDemandsFromOtherZones.Count == 0)
					{
						return;
					}
				}

				foreach( DIN18599DataModel.P10BoundaryConditions.P10DHWDemand dhw in pZone.BoundaryCondition.alDHWDemand)
				{
					// A demand that is assigned to another zone is skipped here. It is counted in
					// that zone through its list of demands from other zones.
					if( ! dhw.strZoneIDWhereDemandIsCovered.Equals("")  &
						! dhw.strZoneIDWhereDemandIsCovered.Equals( pZone.strObjectID))
					{
						continue;
					}
					
					// An externally given daily demand takes precedence over the standard values.
					if( dhw.fExternalDHWDemand > 0.00001f)
					{
						fq_w_b_Local=dhw.fExternalDHWDemand;
						pZone.ResultsParameterZone.fQ_w_b_d+=fq_w_b_Local;
						for( short i=0; i < 12; i++)
						{
							Q_w_b[i]+=fq_w_b_Local * pZone.ResultsParameterZone.d_nutz[i];
						}
					}
					else
					{
						if( dhw.ApproxDHWDemand == null)
						{
							if( theAdditionalInterfaces.theEvents != null)
								theAdditionalInterfaces.theEvents.TriggerWarning( pBuild.strObjectID, dhw.strObjectID, dhw.strName, 40, "MethodParameters_Error_0005",  dhw.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
						}
						else
						{
							if( pZone.ResultsParameterZone.sn_sp < dhw.ApproxDHWDemand.sn_sp)
							{
								pZone.ResultsParameterZone.sn_sp=dhw.ApproxDHWDemand.sn_sp;
							}

							if( dhw.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area  ||
								dhw.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use_Area)
							{
								if( dhw.fReferenceArea > 0.0001f)		//  Bezugsfläche vom Nutzer vorgegeben
								{
									// Area-based standard values are scaled by the user's
									// reference area if one is given, otherwise by A_NGF, and then
									// by 0.001.
									fq_w_b_Local=dhw.ApproxDHWDemand.fValueBasedOnArea * dhw.fReferenceArea * 0.001f;
								}
								else
								{
									fq_w_b_Local=dhw.ApproxDHWDemand.fValueBasedOnArea * pZone.ResultsParameterZone.fA_NGF * 0.001f;
								}
							}
							else			// dhw.enBasedOn==DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use
							{
								// A use-based demand with no multiplier raises an error.
								// fq_w_b_Local is then 0, so nothing is added on the lines below.
								fq_w_b_Local=0f;
								if( dhw.fMultiplier > 0.0001f)
								{
									fq_w_b_Local=dhw.ApproxDHWDemand.fValueBasedOnUse * dhw.fMultiplier;
								}
								else
								{
									if( theAdditionalInterfaces.theEvents != null)
										theAdditionalInterfaces.theEvents.TriggerError( pBuild.strObjectID, pZone.strObjectID, pZone.strName, 23, "P1_Calculator_Error_0004", dhw.strObjectID, true);
								}
							}
							pZone.ResultsParameterZone.fQ_w_b_d+=fq_w_b_Local;
							for( short i=0; i < 12; i++)
							{
								Q_w_b[i]+=fq_w_b_Local * pZone.ResultsParameterZone.d_nutz[i];
							}
						}
					}
				}

				// Anschluß des Nutzenergiebedarfs für Trinkwarmwasser unter Berücksichtigung externer TWW-Zonen
				foreach( DIN18599DataModel.P10BoundaryConditions.P10DHWDemandDefinedInAnotherZone dhwOtherZone in pZone.BoundaryCondition.alDHWDemandsFromOtherZones)
				{
					// Demand defined in another zone is counted in this zone, but it uses the
					// defining zone's operating days and A_NGF. IDs of zones that do not exist are
					// ignored silently.
					if( pBuild.Zones.ContainsKey( dhwOtherZone.strZoneIDWhereDemandIsDefined))
					{
						DIN18599DataModel.P0GeneralModel.P0Zone zone=pBuild.GetZone( dhwOtherZone.strZoneIDWhereDemandIsDefined);

						DIN18599DataModel.P10BoundaryConditions.P10DHWDemand dhw=zone.BoundaryCondition.GetDHWDemand( dhwOtherZone.strDHWDemandID);

						if( dhw == null)
						{
							if( theAdditionalInterfaces.theEvents != null)
								theAdditionalInterfaces.theEvents.TriggerError( pBuild.strObjectID, pZone.strObjectID, pZone.strName, 23, "P1_Calculator_Error_0005", dhwOtherZone.strDHWDemandID, true);
						}
						else
						{
							if( dhw.fExternalDHWDemand > 0.0001f)
							{
								fq_w_b_Local=dhw.fExternalDHWDemand;
								pZone.ResultsParameterZone.fQ_w_b_d+=fq_w_b_Local;
								for( short i=0; i < 12; i++)
								{
									Q_w_b[i]+=fq_w_b_Local * zone.ResultsParameterZone.d_nutz[i];
								}
							}
							else
							{
								if( dhw.ApproxDHWDemand == null)
								{
									if( theAdditionalInterfaces.theEvents != null)
										theAdditionalInterfaces.theEvents.TriggerWarning( pBuild.strObjectID, dhw.strObjectID, dhw.strName, 40, "MethodParameters_Error_0005",  dhw.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
								}
								else
								{
									if( pZone.ResultsParameterZone.sn_sp < dhw.ApproxDHWDemand.sn_sp)
									{
										pZone.ResultsParameterZone.sn_sp=dhw.ApproxDHWDemand.sn_sp;
									}

									if( dhw.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area  ||
										dhw.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use_Area)
									{
										if( dhw.fReferenceArea > 0.0001f)		//  Bezugsfläche vom Nutzer vorgegeben
										{
											fq_w_b_Local=dhw.ApproxDHWDemand.fValueBasedOnArea * dhw.fReferenceArea * 0.001f;
										}
										else
										{
											fq_w_b_Local=dhw.ApproxDHWDemand.fValueBasedOnArea * zone.ResultsParameterZone.fA_NGF * 0.001f;
										}
									}
									else
									{
										fq_w_b_Local=0f;
										if( dhw.fMultiplier > 0.0001f)
										{
											fq_w_b_Local=dhw.ApproxDHWDemand.fValueBasedOnUse * dhw.fMultiplier;
										}
										else
										{
											if( theAdditionalInterfaces.theEvents != null)
												theAdditionalInterfaces.theEvents.TriggerError( pBuild.strObjectID, pZone.strObjectID, pZone.strName, 23, "P1_Calculator_Error_0004", dhw.strObjectID, true);
										}
									}
									pZone.ResultsParameterZone.fQ_w_b_d+=fq_w_b_Local;
									for( short i=0; i < 12; i++)
									{
										Q_w_b[i]+=fq_w_b_Local * zone.ResultsParameterZone.d_nutz[i];
									}
								}
							}
						}
					}
				}
			}
			else			// Wohngebäude
			{
				if( ! pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				{
					// für alle Wohngebäude (EFH & MFH) und Wohneinheiten: Nutzenergiebedarf für Trinkwarmwasser aus dem Nutzungsprofil bezogen auf die Wohnfläche
					fq_w_b_Local=pZone.BoundaryCondition.UserProfile.fq_w_b * pZone.ResultsParameterZone.fA_Wfl / 365f;
					if( fq_w_b_Local < 0.0001f)
					{
						fq_w_b_Local=0f;
					}
					pZone.ResultsParameterZone.fQ_w_b_d=fq_w_b_Local;
					for( short i=0; i < 12; i++)
					{
						Q_w_b[i]+=fq_w_b_Local * pZone.ResultsParameterZone.d_nutz[i];
					}
				}
			}
			// The monthly values are summed before fValue is read for HasDHWDemand.
			Q_w_b.AddUp();

			pZone.ResultsParameterZone.HasDHWDemand=Q_w_b.fValue > 0f;
			return;
		}


		/// <summary>
		/// Bestimmt, ob eine Teilbeheizung vorliegt.
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pZone"></param>
		protected internal override void DeterminePartialHeating(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			float f_a_tb=0f;
			bool bUsePartHeating=false;

			// Fängt auch Nicht-beheizte NWG-Zonen ab
			if( pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
			{
				return;
			}

			// Non-residential zones use partial heating only if the zone asks for it. Residential
			// zones always do.
			if( pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				bUsePartHeating=pZone.BoundaryCondition.bApplyPartialHeatingForSingleZoneBuildings;
			}
			else
			{
				// Wohngebäude sind immer einzonige Gebäude:
				bUsePartHeating=true;
			}

			if( bUsePartHeating)
			{
				// Zählen der beheizten Zonen gleicher Nutzungsart:
				int iNumberOfHeatedAndNonResidentialZones=0;
				foreach( DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
				{
					// This counts the heated zones with the same residential flag as this zone.
					// The flag stays set even when more than one is found; in that case only a
					// warning is raised.
					if( zone.ResultsParameterZone.bIsNonResidentialZone == pZone.ResultsParameterZone.bIsNonResidentialZone  &
						zone.ResultsParameterZone.IsHeated)
					{
						iNumberOfHeatedAndNonResidentialZones++;
					}
				}
				if( iNumberOfHeatedAndNonResidentialZones == 1)
				{
					bUsePartHeating=true;
				}
				if( iNumberOfHeatedAndNonResidentialZones > 1)
				{
					if( theAdditionalInterfaces.theEvents != null)
						theAdditionalInterfaces.theEvents.TriggerWarning( pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 24, "P2_Calculator_Warning_0028");
				}
			}

			pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed=bUsePartHeating;


			if( ! bUsePartHeating)
			{
				return;
			}


			if( pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				// A non-residential zone without a design share turns partial heating off again
				// and returns.
				f_a_tb=pZone.BoundaryCondition.fa_tb_design;
				if( f_a_tb < 0.0001f)
				{
					if( theAdditionalInterfaces.theEvents != null)
						theAdditionalInterfaces.theEvents.TriggerWarning( pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 24, "P2_Calculator_Warning_0015", "P0Zone.BoundaryCondition.fa_tb");
					pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed=false;
					return;
				}
			}
			else
			{
				f_a_tb=pZone.BoundaryCondition.UserProfile.fa_TB;
			}

			if( f_a_tb < 0.0001f)
			{
				f_a_tb=0f;
			}
			// The partial-heating share is limited to 0.5, and a warning is raised when it is
			// capped. Values below 0.0001 are set to 0.
			if( f_a_tb > 0.5f)
			{
				if( theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerWarning( pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 24, "P2_Calculator_Warning_0016", "P0Zone.BoundaryCondition.fa_tb");
				f_a_tb=0.5f;
			}

			pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed=true;
			pZone.ResultsParameterZone.fa_tb=f_a_tb;

		}

		/// <summary>
		/// Die klimatische Zone kann hier für die jeweilige Logik innerhalb von P1 verwendet werden.
		/// </summary>
		/// <param name="pBuilding"></param>
		protected internal override void GetClimaticZone( DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			// The standard reference climate is always used, whatever the building's location.
			pBuilding.ResultsParameterBuilding.ClimaticZone=pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
		}
	}
}
