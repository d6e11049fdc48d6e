/*
 * Computes the generation stage for a building's heating units (P5) and hot-water units (P8): it
 * sizes nominal outputs, splits each month's heating output among several boilers, and sends each
 * generator to a calculation for its type. CalculateNominalCapacity fills fQdot_N on the
 * generators and unit totals. CalculateHeatGenerationUnit reads those values to set each boiler's
 * monthly output share (Kappa_Multigenerator), output fQ_outg_h_g and load ratio fbeta_h.
 * CalculateGenerator and the heat pump, solar, sorption and station methods then fill
 * per-generator results. The DHW sizing pass reads fQdot_N already stored on heating generators,
 * so heating units are sized first. All messages go through theAdditionalInterfaces.theEvents and
 * are skipped when it is null.
 */
using System;
using System.Collections;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel;

using BeldeRen;

namespace DIN18599P58Calculator
{
	internal partial class P58CalculatorGeneration
	{
		/// <summary>
		/// Event sink shared by every method here; each error or warning path checks theEvents for
		/// null first, so with no sink the calculation runs on silently.
		/// </summary>
		internal AdditionalInterfaces theAdditionalInterfaces;
		/// <summary>
		/// Iteration flags for the rest of the partial class; CalculateHeatGenerationUnit takes its
		/// last-iteration state as a parameter instead.
		/// </summary>
		protected internal bool bFirstIteration;
		protected internal bool bLastIteration;

		protected internal P58CalculatorGeneration(AdditionalInterfaces pAdditionalInterfaces)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
		}

	    /// <summary>
	    /// Resets the unit's total fQdot_N, then adds up the nominal outputs of its generators;
	    /// heating and DHW units use different rules, and any other unit type is left unchanged.
	    /// </summary>
	    protected internal virtual void CalculateNominalCapacity(P58GenerationUnit pUnit,
			DIN18599Building pBuilding)
		{
			// These three locals are set inside the loop and never reset per generator, so once a
			// boiler sets them, later generators in the same unit are sized with the same combined
			// flag, DHW demand and combined-boiler value.
			bool bCombinedHeatingDHW=false;
			float fQ_DHW=0;
			bool bCombinedBoiler=false;

			switch(pUnit.enUnitType)
			{
				case P58Enums.HeatingDHW.Heating:
					P5HeatGenerationUnit lop3 = (P5HeatGenerationUnit)pUnit;
					lop3.OperatingData.fQdot_N=0;
					foreach(P58HeatGeneratorComponent lopHGC in lop3.Generators)
					{
						if(lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.Boiler || lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
						{
							P58HeatGeneratorBoilerComponent lopHGBC = (P58HeatGeneratorBoilerComponent)lopHGC;
							bCombinedBoiler = lopHGBC.bCombinedBoiler;
							// The linked DHW unit is looked up only for a boiler whose reference
							// count is positive.
							if(lopHGC.iReferenceCount>0)
							{
								// The raw entry is checked for null and for its type before the
								// typed GetUnitDHW getter is used.
								Object lopO = pBuilding.UnitDHW[lopHGBC.strLinkedUnitDHWID];
								if(lopO!=null)
									if(lopO is P8DHWGenerationUnit)
									{
										lop3.OperatingData.Configuration.bCombinedHeatingDHW = true;
										bCombinedHeatingDHW = true;
										P8DHWGenerationUnit lopDHW = pBuilding.GetUnitDHW(lopHGBC.strLinkedUnitDHWID);
										fQ_DHW = lopDHW.OperatingData.fQ_w_b_d;
										// Copies the twelve monthly DHW outputs into the heating
										// unit so its later passes see the hot-water load it also
										// carries.
										for(short i=0; i<12; i++)
											lop3.OperatingData.Monthly[i].fQ_w_outg=lopDHW.OperatingData.Monthly[i].fQ_w_outg;
									}
							}
						}

						// CHP, ventilation heat pumps and solar are not sized here and add nothing
						// to the unit total; their fQdot_N keeps whatever value it already had.
						if(lopHGC.enumGenerationType != (short)P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration 
							&& lopHGC.enumGenerationType != (short)P58Enums.HgHeatGenerationType.HeatPumpRV
							&& lopHGC.enumGenerationType != (short)P58Enums.HgHeatGenerationType.Solar)
						{
							// For heating, the unit's maximum load fQdot_x_max is passed as the
							// design load, together with the DHW demand and combined flags found
							// so far.
							lopHGC.fQdot_N = Standard_Qdot_N(lopHGC.bQdot_N_Standard, lopHGC.Generator.fQdot_N, 
								lop3.enUnitType, lop3.OperatingData.fQdot_x_max, lopHGC.Generator.sGeneratorAge, fQ_DHW, bCombinedHeatingDHW, lopHGC.enumMultiProcessPrinciple, bCombinedBoiler);

						    // A zero result is replaced by 0.01 and reported, so that later
						    // divisions by fQdot_N, such as fbeta_h = fQdot_d_in / fQdot_N in
						    // CalculateHeatGenerationUnit, never divide by zero.
						    if(Utilities.CompareFloats3(lopHGC.fQdot_N, 0))
						    {
						        lopHGC.fQdot_N = 0.01f;
						        if(theAdditionalInterfaces.theEvents!=null)
						            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lopHGC.strObjectID, 
						                lopHGC.strName, (short)EventManager.MessageTypes.ActionMayContainError, 
						                "P58_Calculator_Error_0002", "Qdot_N darf nicht null sein", true);
						    }

						    lop3.OperatingData.fQdot_N += lopHGC.fQdot_N;
						}
					}

				    // If no generator added any output, the unit total falls back to 1.3 times the
				    // maximum load, e.g. 10 gives 13. CalculateHeatGenerationUnit only distributes
				    // load when this total is above zero.
				    if(lop3.OperatingData.fQdot_N <= 0)
				    {
				        lop3.OperatingData.fQdot_N = 1.3f * lop3.OperatingData.fQdot_x_max;
				    }
					break;
				// DHW units pass 0 as the design load; sizing rests on the unit's own demand
				// fQ_w_b_d.
				case P58Enums.HeatingDHW.DHW:
					P8DHWGenerationUnit lop8 = (P8DHWGenerationUnit)pUnit;
					lop8.OperatingData.fQdot_N=0;
					foreach(P58HeatGeneratorComponent lopHGC in lop8.Generators)
					{
						if(lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.Boiler || lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
						{
							P58HeatGeneratorBoilerComponent lopHGBC = (P58HeatGeneratorBoilerComponent)lopHGC;
							bCombinedBoiler = lopHGBC.bCombinedBoiler;
							fQ_DHW = lop8.OperatingData.fQ_w_b_d;

							lopHGC.fQdot_N = Standard_Qdot_N(lopHGC.bQdot_N_Standard, lopHGC.Generator.fQdot_N, 
								lop8.enUnitType, 0, lopHGC.Generator.sGeneratorAge, fQ_DHW, bCombinedHeatingDHW, lopHGC.enumMultiProcessPrinciple, bCombinedBoiler);

							// Unlike the heating case, a zero result is only reported here and is
							// not replaced.
							if(Utilities.CompareFloats3(lopHGC.fQdot_N, 0) && theAdditionalInterfaces.theEvents!=null)
							    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lopHGC.strObjectID, 
							        lopHGC.strName, (short)EventManager.MessageTypes.ActionMayContainError, 
							        "P58_Calculator_Error_0002", "Qdot_N darf nicht null sein", true);
						}
						else if(lopHGC.enumGenerationType == (short)P58Enums.HgHeatGenerationType.DistrictHeating || lopHGC.enumGenerationType == (short)P58Enums.HgHeatGenerationType.HeatPump)
						{
							fQ_DHW = lop8.OperatingData.fQ_w_b_d;

							// District heating and heat pumps are sized with multi-process
							// principle 0 and no combined-boiler flag.
							lopHGC.fQdot_N = Standard_Qdot_N(lopHGC.bQdot_N_Standard, lopHGC.Generator.fQdot_N, 
								lop8.enUnitType, 0, lopHGC.Generator.sGeneratorAge, fQ_DHW, bCombinedHeatingDHW, (short)0, false);

							if(Utilities.CompareFloats3(lopHGC.fQdot_N, 0) && theAdditionalInterfaces.theEvents!=null)
							    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lopHGC.strObjectID, 
							        lopHGC.strName, (short)EventManager.MessageTypes.ActionMayContainError, 
							        "P58_Calculator_Error_0002", "Qdot_N darf nicht null sein", true);
						}
						else if(lopHGC.enumGenerationType == (short)P58Enums.HgHeatGenerationType.DHWLinkedToHeating)
						{
							// A DHW generator linked to heating takes the nominal output of its
							// heating generator as it stands, so that heating generator must
							// already be sized.
							lopHGC.fQdot_N = ((P8DHWGeneratorLinkedToHeating)lopHGC).LinkedGenerator.fQdot_N;
						}

						// Generator types not matched above add their stored fQdot_N unchanged.
						lop8.OperatingData.fQdot_N += lopHGC.fQdot_N;
					}
					// Heat pumps in any heating unit whose linked DHW id equals this unit also add
					// their output here, so such a heat pump counts in both the heating and the
					// DHW totals.
					foreach(P5HeatGenerationUnit lopHUnit in pBuilding.UnitHeating.Values)
						foreach(P58HeatGeneratorComponent lopHGC in lopHUnit.Generators)
							if(lopHGC is P58HeatGeneratorHeatPumpComponent)
								if(((P58HeatGeneratorHeatPumpComponent)lopHGC).strLinkedDHWUnitID == lop8.strObjectID)
									lop8.OperatingData.fQdot_N += lopHGC.fQdot_N;
					break;
				default:
					break;
			}
		}
		/// <summary>
		/// For each heating unit, collects its boilers and gas flow heaters into a keyed table,
		/// finds the daily time share that combined DHW needs, then splits each month's output
		/// among the boilers and sets their load ratios. In the last iteration it warns about any
		/// overloaded last boiler.
		/// </summary>
		protected internal void CalculateHeatGenerationUnit(DIN18599Building pBuilding, bool pLastIteration)
		{
			float fQreq;
			float[] fQdot_sim = new float[12];
			Hashtable gensByPriority = new Hashtable();
			short comps;
			short index;

			foreach(P5HeatGenerationUnit lopP5 in pBuilding.UnitHeating.Values)
			{

				// The table and the monthly DHW time shares start fresh for each heating unit.
				fQdot_sim = new float[12];
				gensByPriority = new Hashtable();
				comps=0;
				// number of boilers within heating unit
				foreach(P58HeatGeneratorComponent lopHGC in lopP5.Generators)
					if(lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.Boiler || lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
						comps++;
				// A lone boiler always gets sequence 0, whatever value it held.
				foreach(P58HeatGeneratorComponent lopHGC in lopP5.Generators)
					if(lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.Boiler || lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
						if(comps==1)
							lopHGC.sMultiGeneratorSequence=0;

				index=0;
				foreach(P58HeatGeneratorComponent lopHGC in lopP5.Generators)
				{
					if(lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.Boiler || lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
					{
						// In serial mode boilers are keyed by their sequence number; a repeated
						// number is reported and that boiler is left out of the table.
						if(lopP5.enumMultiGeneratorPrinciple == (short)P58Enums.HgMultiGeneratorPrinciple.Serial)
						{
							if(gensByPriority.Contains(lopHGC.sMultiGeneratorSequence.ToString()))
							{
								if(theAdditionalInterfaces.theEvents!=null)
								    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, 
								        lopHGC.strObjectID, lopHGC.strName, (short)EventManager.MessageTypes.ActionMayContainError, 
								        "P58_Calculator_Error_0003", "Bei Mehrkesselanlagen muss " +
								        "P58HeatGeneratorBoilerComponent.sMultiGeneratorSequence bei allen Kesseln unterschiedlich sein.", true);
							}
							else
								gensByPriority.Add(lopHGC.sMultiGeneratorSequence.ToString(), lopHGC);
						}
						else
						{
							// In the other modes boilers are keyed by their position: "0", "1" and
							// so on.
							gensByPriority.Add(index.ToString(), lopHGC);
							index++;
						}
					}
					// For combined units, each month with positive Qdot_N × usage days gets
					// ft_w_100 = DHW output / (Qdot_N × fd_nutz), e.g. 300 / (20 × 30) = 0.5. The
					// unit keeps the largest value across its boilers.
					if(lopP5.OperatingData.Configuration.bCombinedHeatingDHW)
					{
						if(lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.Boiler || lopHGC.enumGenerationType==(short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
						{
							P58HeatGeneratorBoilerComponent lopHGBC = (P58HeatGeneratorBoilerComponent)lopHGC;
							if(lopHGBC.strLinkedUnitDHWID!=null && lopHGBC.strLinkedUnitDHWID!="")
							{
								P8OperatingData lopP8 = pBuilding.GetUnitDHW(lopHGBC.strLinkedUnitDHWID).OperatingData;
								for(short i=0; i<12; i++)
								{
									if((lopHGC.fQdot_N*lopP8.Monthly[i].fd_nutz)>0)
									{
										// The DHW month takes the heating unit's operating days,
										// so both units use the same count.
										lopP8.Monthly[i].fd_h_rB=lopP5.OperatingData.Monthly[i].fd_h_rB;
										lopHGBC.ft_w_100[i] = lopP8.Monthly[i].fQ_w_outg/(lopHGC.fQdot_N*lopP8.Monthly[i].fd_nutz);
										fQdot_sim[i] = Math.Max(fQdot_sim[i], lopHGBC.ft_w_100[i]);
									}
								}
							}
						}
					}
				}
				// In priority mode the table is re-keyed "0".."n-1" in ascending sequence order.
				if(lopP5.enumMultiGeneratorPrinciple == (short)P58Enums.HgMultiGeneratorPrinciple.Serial)
				{
					// Repeated sequence numbers were kept out of the table above, so
					// SortedList.Add never meets a repeated key here.
					SortedList lopSorted = new SortedList();
					foreach(P58HeatGeneratorComponent lopHGC in gensByPriority.Values)
						lopSorted.Add(lopHGC.sMultiGeneratorSequence, lopHGC);
					gensByPriority = new Hashtable();
					for(short j=0; j<lopSorted.Count; j++)
						gensByPriority.Add(j.ToString(), lopSorted.GetByIndex(j));
				}
				// When the unit total is not above zero, no monthly values are written, and
				// generator results keep their earlier contents.
				if(lopP5.OperatingData.fQdot_N>0)
				{
					for(short i=0; i<12; i++)
					{
						fQreq = 0;
						lopP5.OperatingData.Monthly[i].ft_w_100 = fQdot_sim[i];
						// Running time left for heating: operating days × (daily heating hours −
						// DHW time share), e.g. 30 × (16 − 0.5) = 465. When this is not positive,
						// fQdot_d_in keeps its previous value for that month.
						float dt = lopP5.OperatingData.Monthly[i].fd_h_rB * (lopP5.OperatingData.Monthly[i].ft_h_rL_d - lopP5.OperatingData.Monthly[i].ft_w_100);
						if(dt>0)
						{
							// Mean heating input power over that running time, stored both on the
							// unit array and in the month record.
							lopP5.fQdot_d_in[i] = lopP5.OperatingData.Monthly[i].fQ_x_outg/dt;
							lopP5.OperatingData.Monthly[i].fQdot_d_in = lopP5.OperatingData.Monthly[i].fQ_x_outg/dt;
						}
						// Sum of the nominal outputs of all boilers in the table; the parallel
						// split divides by it.
						float fQdot_N_tot=0;
						// Relies on keys "0".."Count-1" being dense, which the re-keying above
						// ensures for the priority sequence.
						for(short j=0; j<gensByPriority.Count; j++)
						{
							P58HeatGeneratorComponent lopHGC = (P58HeatGeneratorComponent)gensByPriority[j.ToString()];
							fQdot_N_tot += lopHGC.fQdot_N;
						}
						float fQreq_tot = lopP5.OperatingData.Monthly[i].fQ_x_outg;
						for(short j=0; j<gensByPriority.Count; j++)
						{
							P58HeatGeneratorComponent lopHGC = (P58HeatGeneratorComponent)gensByPriority[j.ToString()];
							// A single boiler takes all of the unit's monthly output, and its load
							// ratio is mean input power over nominal output.
							if(gensByPriority.Count<2)
							{
								fQreq = lopP5.OperatingData.fQdot_x_max*lopP5.OperatingData.Monthly[i].ft_h_rL_d*lopP5.OperatingData.Monthly[i].fd_h_rB-lopP5.OperatingData.Monthly[i].ft_w_100;
								lopHGC.fQ_outg_h_g[i] = lopP5.OperatingData.Monthly[i].fQ_x_outg;
								lopHGC.fbeta_h[i] =lopP5.fQdot_d_in[i]/lopHGC.fQdot_N;
							}
							else if(lopP5.enumMultiGeneratorPrinciple == (short)P58Enums.HgMultiGeneratorPrinciple.Parallel)
							{
								// Parallel mode: each boiler gets a share in proportion to its
								// nominal output, e.g. 20 and 30 give 0.4 and 0.6. Its load ratio
								// is its share over its full-load output for the running time, and
								// it is left unchanged when that output is near zero.
								fQreq = lopHGC.fQdot_N*lopP5.OperatingData.Monthly[i].ft_h_rL_d*lopP5.OperatingData.Monthly[i].fd_h_rB;
								lopHGC.Kappa_Multigenerator[i] = lopHGC.fQdot_N/fQdot_N_tot;
								lopHGC.fQ_outg_h_g[i] = lopP5.OperatingData.Monthly[i].fQ_x_outg*lopHGC.Kappa_Multigenerator[i];
								if(!(fQreq<0.0001f))
									lopHGC.fbeta_h[i] = lopHGC.fQ_outg_h_g[i]/fQreq;
							}
							else if(lopP5.enumMultiGeneratorPrinciple == (short)P58Enums.HgMultiGeneratorPrinciple.Serial)
							{
								// Serial mode, in ascending sequence: each boiler takes the
								// smaller of its full-load output and what remains, and the last
								// one takes all that remains. With a demand of 5000 and capacities
								// of 3000 and 1500, the first gets 3000 (ratio 1) and the second
								// gets 2000 (ratio about 1.33).
								fQreq = lopHGC.fQdot_N*lopP5.OperatingData.Monthly[i].ft_h_rL_d*lopP5.OperatingData.Monthly[i].fd_h_rB;
								if(!(fQreq<0.0001f))
								{
									if(j == gensByPriority.Count-1)
									{
										lopHGC.fQ_outg_h_g[i] = fQreq_tot;
										fQreq_tot = 0;
									}
									else
									{
										lopHGC.fQ_outg_h_g[i] = (float)Math.Min(fQreq, fQreq_tot);
										fQreq_tot -= lopHGC.fQ_outg_h_g[i];
									}
									lopHGC.Kappa_Multigenerator[i] = lopHGC.fQ_outg_h_g[i]/lopP5.OperatingData.Monthly[i].fQ_x_outg;
									lopHGC.fbeta_h[i] = (float)(lopHGC.fQ_outg_h_g[i]/fQreq);
								}
							}
						}
					}
				}

				// Check if the boiler with priority = next Generator of a two or more generator system runs in full power load coverage mode
				if(pLastIteration)
					if(gensByPriority.Count>1)
					{
						// The last key is the last boiler in priority or position order. A warning
						// goes out for each month in which its load ratio reaches 1, and only in
						// the last iteration, so earlier passes stay quiet.
						P58HeatGeneratorComponent lopHGC = (P58HeatGeneratorComponent)gensByPriority[(gensByPriority.Count-1).ToString()];
						for(short i=0; i<12; i++)
						{
							if(lopHGC.fbeta_h[i] >= 1)
								if(theAdditionalInterfaces.theEvents!=null)
									theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, 
									    lopHGC.strObjectID, lopHGC.strName, (short)EventManager.MessageTypes.Warning, 
									    "P58_Calculator_Warning_0006", "");
						}
					}
			}
		}

		/// <summary>
		/// Sends a solar generator to the heating or DHW solar calculation by unit type; any other
		/// generator type, or another unit type, does nothing.
		/// </summary>
		protected internal void CalculateGeneratorSolar(P58HeatGeneratorComponent pGenerator,
			P58OperatingData pOperatingData,
			P58Enums.HeatingDHW pType,
			DIN18599Building pBuilding)
		{
			if(pGenerator.enumGenerationType==(short)P58Enums.HgHeatGenerationType.Solar)
			{
				if(pType == P58Enums.HeatingDHW.Heating)
				{
					P5OperatingData lop3 = (P5OperatingData)pOperatingData;
					Calculate_Solar_heating((P58HeatGeneratorSolarComponent)pGenerator, lop3, pBuilding);
				}
				else if(pType == P58Enums.HeatingDHW.DHW)
				{
					P8OperatingData lop8 = (P8OperatingData)pOperatingData;
					Calculate_Solar_DHW((P58HeatGeneratorSolarComponent)pGenerator, lop8, pBuilding, 
						false);
				}
			}
		}

		/// <summary>
		/// Works only on HeatPump generators. A missing energy source is reported, but the
		/// calculation goes on with the building's default electrical energy source for the Hs/Hi
		/// factor.
		/// </summary>
		protected internal virtual void CalculateGeneratorHeatPump(P58HeatGeneratorHeatPumpComponent pGenerator, P58OperatingData pOperatingData, P58Enums.HeatingDHW pType, DIN18599Building pBuilding)
		{
			if(pGenerator.enumGenerationType==(short)P58Enums.HgHeatGenerationType.HeatPump)
			{
				if(pGenerator.strEnergySource == null)
					if(theAdditionalInterfaces.theEvents!=null)
						theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, 
						    pGenerator.strObjectID, pGenerator.strName, 
						    (short)EventManager.MessageTypes.PreconditionIsNotFulfilled, "P58_DataModel_Error_0014", true);

				P1EnergySource lopES = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
				pGenerator.ff_HsHi = lopES.ff_HS_HI;

				if(pType == P58Enums.HeatingDHW.Heating)
				{
					P5OperatingData lop3 = (P5OperatingData)pOperatingData;

					Calculate_HeatPump_heating(pGenerator, lop3, pBuilding);

					// When a DHW unit is linked, the heat pump is marked combined and its DHW part
					// is also calculated on that unit's operating data, right after the heating
					// part.
					object lopO = pBuilding.UnitDHW[pGenerator.strLinkedDHWUnitID];
					if(lopO!=null && lopO is P8DHWGenerationUnit)
					{
						pGenerator.bCombinedHeatPump = true;
						P8OperatingData lop8 = pGenerator.LinkedDHWUnit.OperatingData;
						Calculate_HeatPump_DHW(pGenerator, lop8, pBuilding);
					}
				}
				else if(pType == P58Enums.HeatingDHW.DHW)
				{
					P8OperatingData lop8 = (P8OperatingData)pOperatingData;
					Calculate_HeatPump_DHW(pGenerator, lop8, pBuilding);
				}
			}
		}

		/// <summary>
		/// For ventilation heat pumps, Calculate_HeatPump_RV always gets DHW operating data: a
		/// fresh P8OperatingData when no DHW unit is linked, the linked unit's data when one is, or
		/// the same data twice for a DHW unit. AddUp then totals the generator.
		/// </summary>
		protected internal void CalculateGeneratorHeatPump(P6HeatGeneratorHeatPumpComponent pGenerator, P58OperatingData pOperatingData, P58Enums.HeatingDHW pType, DIN18599Building pBuilding, P5HeatGenerationUnit pUnit)
		{
			P58OperatingData lop8 = new P8OperatingData();

			if(pGenerator.enumGenerationType==(short)P58Enums.HgHeatGenerationType.HeatPumpRV)
			{
				if(pType == P58Enums.HeatingDHW.Heating)
				{						
					object lopO = pBuilding.UnitDHW[pGenerator.strLinkedDHWUnitID];
					if(lopO!=null && lopO is P8DHWGenerationUnit)
					{
						pGenerator.bCombinedHeatPump = true;
						lop8 = pGenerator.LinkedDHWUnit.OperatingData;
					}
					else
						pGenerator.bCombinedHeatPump = false;

					Calculate_HeatPump_RV(pGenerator, pOperatingData, lop8, pType, pBuilding, pUnit);
				}
				else if(pType == P58Enums.HeatingDHW.DHW)
				{
					Calculate_HeatPump_RV(pGenerator, pOperatingData, pOperatingData, pType, pBuilding, pUnit);
				}
				pGenerator.AddUp();
			}
		}

		/// <summary>
		/// Sorption gas heat pump: the Hs/Hi factor comes from its energy source, or from the
		/// electrical default. For a heating unit with a linked DHW unit, the DHW part is
		/// calculated before the heating part and gets the heating data; a DHW-only unit passes
		/// null for the heating data.
		/// </summary>
		protected internal void CalculateGeneratorSorptionGasHeatPump(P58HeatGeneratorSorptionHeatPumpComponent pGenerator, P58OperatingData pOperatingData, P58Enums.HeatingDHW pType, P58GenerationUnit hunit, DIN18599Building pBuilding)
		{
			P58OperatingData lop8 = new P58OperatingData();

			if(pGenerator.enumGenerationType==(short)P58Enums.HgHeatGenerationType.SorptionGasHeatPump)
			{
				P1EnergySource lopES = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
				pGenerator.ff_HsHi = lopES.ff_HS_HI;

				if(pType == P58Enums.HeatingDHW.Heating)
				{
					object lopO = pBuilding.UnitDHW[pGenerator.strLinkedDHWUnitID];
					if(lopO!=null && lopO is P8DHWGenerationUnit)
					{
						lop8 = pGenerator.LinkedDHWUnit.OperatingData;
						Calculate_SorptionGasHeatPump_DHW(pGenerator, (P8OperatingData)lop8, pBuilding,
							(P5OperatingData)pOperatingData);
					}
					Calculate_SorptionGasHeatPump(pGenerator, (P5OperatingData)pOperatingData, hunit as P5HeatGenerationUnit, pBuilding);
				}
				else if(pType == P58Enums.HeatingDHW.DHW)
				{
					Calculate_SorptionGasHeatPump_DHW(pGenerator, (P8OperatingData)pOperatingData, pBuilding, null);
				}
				pGenerator.AddUp();
			}
		}

		/// <summary>
		/// Runs the station calculation, then moves its monthly output into the linked heating
		/// unit. Heating fQ_w.b is DHW b + d minus the backup heat, and fQ_w.outg is generator
		/// output minus backup. Electric backup is added to the DHW unit's generation. Because
		/// fValue and fQ_w.g are added to, calling this again for the same month adds the amounts a
		/// second time.
		/// </summary>
		protected internal void CalculateGeneratorDHWStation(P8DHWGeneratorStationComponent pGenerator,
			P8OperatingData lopP8, P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
		{
			Calculate_DHWStation(pGenerator, lopP8, pUnit, pBuilding);
			P5HeatGenerationUnit lopHeat = pGenerator.LinkedHeatingUnit;
			for(int i=0; i<12; i++)
			{
				lopHeat.OperatingData.Monthly[i].fQ_w_outg_WST = pGenerator.Q_w_outg_WST[i];
				lopHeat.ResultsEnergy.Monthly[i].fValue += pGenerator.Q_w_outg_WST[i];
				lopHeat.ResultsEnergy.Monthly[i].fQ_w.b = pUnit.ResultsEnergy.Monthly[i].fQ_w.b
					+ pUnit.ResultsEnergy.Monthly[i].fQ_w.d - pGenerator.Q_w_outg_bu[i];
				lopHeat.ResultsEnergy.Monthly[i].fQ_w.outg = pGenerator.fQ_outg_g[i]
					- pGenerator.Q_w_outg_bu[i];

				if((pGenerator.Generator as P8DHWGeneratorStation).bBackupHeatingElectric)
					pUnit.ResultsEnergy.Monthly[i].fQ_w.g += pGenerator.Q_w_outg_bu[i];
			}
			// Monthly totals are rebuilt after all twelve months are written.
			lopHeat.OperatingData.AddUpMonth();
			lopHeat.ResultsEnergy.AddUpMonth();
		}

		// Calculate Generators
		protected internal void CalculateGenerator(P58HeatGeneratorComponent pGenerator,
			P58OperatingData pOperatingData,
			P58Enums.HeatingDHW pType,
		    DIN18599Building pBuilding, P58GenerationUnit pUnit)
		{
			// Dispatches by unit type and then by generator type. Fuel-fired types first set
			// ff_HsHi from their energy source, with the building's heating source as the default.
			// Types with no case here, such as heat pumps and solar, have their own methods above.
			switch(pType)
			{
				case P58Enums.HeatingDHW.Heating:
					P5OperatingData lop3 = (P5OperatingData)pOperatingData;
					switch(pGenerator.enumGenerationType)
					{
						case (short)P58Enums.HgHeatGenerationType.Boiler:
						case (short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
							P1EnergySource lopES1 = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
							pGenerator.ff_HsHi = lopES1.ff_HS_HI;
							P58HeatGeneratorBoilerComponent lopBoil = (P58HeatGeneratorBoilerComponent)pGenerator;
							// For a combined boiler with a linked DHW unit, the DHW part is
							// calculated before the heating part.
							if(lop3.Configuration.bCombinedHeatingDHW && lopBoil.strLinkedUnitDHWID!=null && lopBoil.strLinkedUnitDHWID!="")
							{
								P8OperatingData lopP8 = pBuilding.GetUnitDHW(lopBoil.strLinkedUnitDHWID).OperatingData;
								Calculate_Boiler_CombinedHeatingDHW(lopBoil, lopP8, pBuilding.GetUnitDHW(lopBoil.strLinkedUnitDHWID));
							}
							Calculate_Boiler_heating(lopBoil, lop3, pUnit);
							break;
						case (short)P58Enums.HgHeatGenerationType.DistrictHeating:
							Calculate_District_heating_DHW((P58HeatGeneratorDistrictComponent)pGenerator, lop3, pType);
							break;
						case (short)P58Enums.HgHeatGenerationType.BiomassManuallyLoaded:
							P1EnergySource lopES2 = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
							pGenerator.ff_HsHi = lopES2.ff_HS_HI;
							P5HeatGeneratorBiomassManuallyComponent lopBM = (P5HeatGeneratorBiomassManuallyComponent)pGenerator;
							Calculate_BiomassManually_heating(lopBM, lop3, pBuilding);
							break;
						case (short)P58Enums.HgHeatGenerationType.ElectricHeating:
							Calculate_Electric_heating(pGenerator, lop3);
							break;
						case (short)P58Enums.HgHeatGenerationType.DecentralFuelSystem:
							Calculate_FuelDecentral_heating(pGenerator, lop3);
							break;
						case (short)P58Enums.HgHeatGenerationType.HallHeatingDecentral:
							P1EnergySource lopES3 = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
							pGenerator.ff_HsHi = lopES3.ff_HS_HI;
							Calculate_HallDecentral_heating(pGenerator, lop3);
							break;
						case (short)P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
							CalculateGeneratorSorptionGasHeatPump(pGenerator as P58HeatGeneratorSorptionHeatPumpComponent, lop3, P58Enums.HeatingDHW.Heating, pUnit, pBuilding);
							break;
						default:
							break;
					}
					break;
				case P58Enums.HeatingDHW.DHW:
					P8OperatingData lop8 = (P8OperatingData)pOperatingData;
					switch(pGenerator.enumGenerationType)
					{
						case (short)P58Enums.HgHeatGenerationType.Boiler:
							P1EnergySource lopES4 = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
							pGenerator.ff_HsHi = lopES4.ff_HS_HI;
							Calculate_Boiler_DHW((P58HeatGeneratorBoilerComponent)pGenerator, lop8);
							break;
						case (short)P58Enums.HgHeatGenerationType.DistrictHeating:
							Calculate_District_heating_DHW((P58HeatGeneratorDistrictComponent)pGenerator, lop8, pType);
							break;
						case (short)P58Enums.HgHeatGenerationType.DHWElectric:
							Calculate_Electric_DHW(pGenerator, lop8);
							break;
						case (short)P58Enums.HgHeatGenerationType.DHWHeatedStorage:
							P1EnergySource lopES5 = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
							pGenerator.ff_HsHi = lopES5.ff_HS_HI;
							Calculate_HeatedStorage_DHW((P8DHWGeneratorHeatedStorageComponent)pGenerator, lop8, pBuilding);
							break;
						case (short)P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
							CalculateGeneratorSorptionGasHeatPump(pGenerator as P58HeatGeneratorSorptionHeatPumpComponent, lop8, P58Enums.HeatingDHW.DHW, pUnit, pBuilding);
							break;
						// A gas flow heater on a DHW unit first runs the boiler DHW calculation,
						// then its own calculation.
						case (short)P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
							P1EnergySource lopES6 = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
							pGenerator.ff_HsHi = lopES6.ff_HS_HI;
							Calculate_Boiler_DHW((P58HeatGeneratorBoilerComponent)pGenerator, lop8);
							Calculate_GasFlowHeater(pGenerator as P8DHWGeneratorGasFlowHeaterComponent, lop8, pUnit as P8DHWGenerationUnit, pBuilding);
							break;
						default:
							break;
					}
					break;
				default:
					break;
			}
		}

		/// <summary>
		/// In this class this only reports an unmet precondition; the generator's results stay
		/// unchanged unless a derived class overrides it.
		/// </summary>
		protected internal virtual void Calculate_SorptionGasHeatPump(P58HeatGeneratorSorptionHeatPumpComponent pGenerator,
		    P5OperatingData lopP5, P5HeatGenerationUnit hunit, DIN18599Building pBuilding)
		{
			if(theAdditionalInterfaces.theEvents!=null)
				theAdditionalInterfaces.theEvents.TriggerError(
				    (short)EventManager.MessageTypes.PreconditionIsNotFulfilled, 
				    "P58_DataModel_Error_0015", pGenerator.strObjectID, true);
		}

		/// <summary>
		/// In this class this only reports an error; CalculateGeneratorDHWStation then copies the
		/// station arrays as they stand unless a derived class overrides this.
		/// </summary>
		protected internal virtual void Calculate_DHWStation(P8DHWGeneratorStationComponent pGenerator,
			P8OperatingData pOP, P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
		{
			if(theAdditionalInterfaces.theEvents!=null)
				theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, 
				    pGenerator.strName, (short)EventManager.MessageTypes.ActionMayContainError, "P58_Calculator_Error_0040", 
				    "DHWGenerationType: P8DHWGeneratorStation", true);
		}
	}
}
