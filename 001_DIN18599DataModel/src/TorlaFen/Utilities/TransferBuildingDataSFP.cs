/*
 * Fills a renovation-roadmap project object (TiSFPProjekt) from a calculated DIN 18599 building,
 * and takes results only when the calculation ran under GEG20 or GEG23. The residential entry
 * point picks the first residential zone and passes it, with the GEG results, to
 * AddResidentialData. That method fills object data, balance figures, plant ratings and energy
 * carriers one section at a time, while AddModernisation appends a package that has only its
 * reference area set. Plant ratings are marks from 1.0 (green) to 7.0 (red): each Calculate_
 * method grades one aspect of heating or hot-water distribution and returns -1 when there is
 * nothing to grade, and Calculate_Verteileffizienz averages the grades that came back positive.
 * Other helpers derive area-weighted U-values, thermal-bridge surcharges, ventilation classes and
 * energy ratios from the building's result objects, and the class keeps no state between calls
 * beyond its constants.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using TorlaFen.DataModel.Sanierungsfahrplan;

namespace TorlaFen.Utilities
{
    /// <summary>
    /// Exposed to COM with an automatically generated dual interface, so COM clients can reach
    /// these static helpers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]

    public static class TransferBuildingDataSFP
    {

        /// <summary>
        /// Mark scale used by every rating method, from green 1.0 to red 7.0 in steps of 1.5.
        /// Methods that average several marks can return values between these steps, e.g. one green
        /// and one yellow give 2.5.
        /// </summary>
        public const float ClassGreen = 1.0f;
        public const float ClassLightGreen = 2.5f;
        public const float ClassYellow = 4.0f;
        public const float ClassOrange = 5.5f;
        public const float ClassRed = 7.0f;

        /// <summary>
        /// Entry point for the current state of a residential building. Only the calculation modes
        /// "GEG20" and "GEG23" are accepted; any other mode throws NotImplementedException before
        /// pDataObject is touched.
        /// </summary>
        public static void SetEnEVDataObjectFromDIN1899Building_Residential(TiSFPProjekt pDataObject, DIN18599Building pBuilding)
        {
            ResultsGEG20Building pEnEVResults = null;
            switch (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo)
            {
                case "GEG20":
                case "GEG23":
                    pEnEVResults = pBuilding.ResultsGEG20;
                    break;

                default:
                    throw new NotImplementedException();
            }
            try
            {
                // Takes the first non-residential-flag-false zone only. If there is none, resZone
                // is null, and the exception raised while filling the data is written to the
                // console and rethrown to the caller.
                DIN18599DataModel.P0GeneralModel.P0Zone resZone = GetFirstResidentialZone(pBuilding);  //Here: Only first zone!!!! Multiple zones need multiple machinery, no support yet
                // Overwrites the top-level sections of pDataObject; any previous content of those
                // sections is replaced, not merged.
                AddResidentialData(pDataObject, pBuilding, resZone, pEnEVResults);
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
                // Plain throw keeps the original stack trace after the message has gone to the
                // console.
                throw;
            }
        }

        /// <summary>
        /// Adds one modernisation package computed on a separate building model; the same mode
        /// check as for the current state applies and throws before anything is changed.
        /// </summary>
        public static void AddModernisation(TiSFPProjekt pDataObject, TMassnahmenpaket pModernisation, DIN18599Building pModBuilding)
        {
            ResultsGEG20Building pEnEVResults = null;
            switch (pModBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo)
            {
                case "GEG20":
                case "GEG23":
                    pEnEVResults = pModBuilding.ResultsGEG20;
                    break;

                default:
                    throw new NotImplementedException();
            }
            try
            {
                DIN18599DataModel.P0GeneralModel.P0Zone resZone = GetFirstResidentialZone(pModBuilding);  //Here: Only first zone!!!! Multiple zones need multiple machinery, no support yet
                // The package's balance, key figures and economics are always newly created here,
                // so values already present on pModernisation are discarded.
                pModernisation.bilanz = new TBilanzKennwerte();
                pModernisation.bilanz.allgemein = new TBilanzKennwerteAllgemein();
                // Math.Round uses banker's rounding, so 142.6 m² gives 143, but 142.5 gives 142.
                pModernisation.bilanz.allgemein.AN = (int)Math.Round(pEnEVResults.Residential.fA_N);
                pModernisation.kennwerte_sfp = new TSFPKennwerteMP();
                pModernisation.wirtschaftlichkeit = new TWirtschaftlichkeitMP();
                // The package list is created lazily on the first package; calling this twice with
                // the same object adds it twice.
                if (pDataObject.massnahmenpakete == null)
                {
                    pDataObject.massnahmenpakete = new List<TMassnahmenpaket>();
                }
                pDataObject.massnahmenpakete.Add(pModernisation);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Fills the project in a fixed order of sections. Each section comes from its own helper,
        /// and any exception from a helper leaves the earlier sections already assigned.
        /// </summary>
        public static void AddResidentialData(TiSFPProjekt pDataObject, DIN18599Building pBuilding, P0Zone pZone, ResultsGEG20Building pEnEVResults)
        {
            pDataObject.enev_verfahren = TEnEVVerfahren.EV_DIN18599;
            pDataObject.objekt = GetObjektFromEnevModel(pEnEVResults);

            pDataObject.bilanz = GetBilanzFromEnevModel(pBuilding, pZone, pEnEVResults);
            pDataObject.kennwerte_sfp = GetKennwerteFromEnevModel(pBuilding, pZone, pEnEVResults);

            pDataObject.energietraeger = GetEnergietraegerFromEnevModel(pBuilding, pEnEVResults);
            // GetAnlagenFromEnevModel returns null, so anlagen ends up null after this call.
            pDataObject.anlagen = GetAnlagenFromEnevModel(pBuilding);
        }

        /// <summary>
        /// Returns null; no plant description is built from the building.
        /// </summary>
        private static TAnlagenIst GetAnlagenFromEnevModel(DIN18599Building pBuilding)
        {
            return null;
        }

        /// <summary>
        /// Combines the electricity carrier and the list of current carriers into one object; both
        /// are read from the same final-energy table.
        /// </summary>
        private static TEnergietraegerHeuteZukunft GetEnergietraegerFromEnevModel(DIN18599Building pBuilding, ResultsGEG20Building pEnEVResults)
        {
            TEnergietraegerHeuteZukunft energietraeger = new TEnergietraegerHeuteZukunft();
            energietraeger.energietraegerStromHeute = GetEnergiestraegerStromHeuteFromEnevModel(pBuilding, pEnEVResults);
            energietraeger.energietraegerHeute = GetEnergiestraegerHeuteFromEnevModel(pBuilding, pEnEVResults);
            return energietraeger;
        }

        private static TEnergietr GetEnergiestraegerStromHeuteFromEnevModel(DIN18599Building pBuilding, ResultsGEG20Building pEnEVResults)
        {
            return GetStromFromEnevModel(pBuilding, pEnEVResults);
        }
        private static List<TEnergietr> GetEnergiestraegerHeuteFromEnevModel(DIN18599Building pBuilding, ResultsGEG20Building pEnEVResults)
        {
            TEnergietr[] threeEnergietr = GetThreeEnergietraegerFromEnev(pBuilding, pEnEVResults);

            return threeEnergietr.ToList();
        }

        /// <summary>
        /// Scans the existing-state final-energy entries for the energy source with ID
        /// "id_Electrical" and copies its name. When none is found, the returned TEnergietr is new
        /// and its name stays unset.
        /// </summary>
        private static TEnergietr GetStromFromEnevModel(DIN18599Building pBuilding, ResultsGEG20Building pEnEVResults)
        {
            TEnergietr strom = new TEnergietr();
            foreach (ResultsEnEVEnergySummaryFinalEnergy resultFinalEnergy in pEnEVResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                // Entries whose ID does not resolve to an energy source on the building are
                // skipped.
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource energySource = pBuilding.GetEnergySource(resultFinalEnergy.strObjectID);
                if (energySource != null)
                {
                    if (energySource.strObjectID == "id_Electrical")
                    {
                        strom.name = energySource.strName;
                        break;
                    }
                }
            }
            return strom;
        }
        /// <summary>
        /// Collects the names of the energy sources that appear in the existing-state final-energy
        /// table, in the table's enumeration order.
        /// </summary>
        private static TEnergietr[] GetThreeEnergietraegerFromEnev(DIN18599Building pBuilding, ResultsGEG20Building pEnEVResults)
        {
            List<TEnergietr> energietr = new List<TEnergietr>();

            foreach (ResultsEnEVEnergySummaryFinalEnergy resultFinalEnergy in pEnEVResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource energySource = pBuilding.GetEnergySource(resultFinalEnergy.strObjectID);
                if (energySource != null)
                {
                    energietr.Add(new TEnergietr() { name = energySource.strName });
                    // The count is checked after the add, so the list is cut off only once it
                    // holds four entries, e.g. five sources yield four names.
                    if (energietr.Count > 3)
                    {
                        break;
                    }
                }
            }
            return energietr.ToArray();
        }


        /// <summary>
        /// Living area is the reference area A_N rounded to a whole number with banker's rounding.
        /// </summary>
        private static TObjekt GetObjektFromEnevModel(ResultsGEG20Building pEnEVResults)
        {
            TObjekt obj = new TObjekt();
            obj.A_wohnflaeche = (int)Math.Round(pEnEVResults.Residential.fA_N);
            return obj;
        }


        /// <summary>
        /// Assembles the balance figures; general figures and envelope parts depend on pZone, which
        /// must be non-null because its fields are read directly.
        /// </summary>
        private static TBilanzKennwerteIst GetBilanzFromEnevModel(DIN18599Building pBuilding, P0Zone pZone, ResultsGEG20Building pEnEVResults)
        {
            TBilanzKennwerteIst tbilanz = new TBilanzKennwerteIst();
            tbilanz.allgemein = GetTBilanzAllgemeinFromEnevModel(pBuilding, pZone, pEnEVResults);
            tbilanz.bauteile = GetTBilanzBauteileFromEnevModel(pZone);
            tbilanz.energie = GetEnergyDetailsFromEnevModel(pBuilding, pZone);
            tbilanz.enev_ref = GetEnEVRefFromEnevModel(pBuilding, pZone, pEnEVResults);
            return tbilanz;
        }

        /// <summary>
        /// Builds the plant-technology ratings: a mean distribution mark, two primary-to-useful
        /// energy ratios and a ventilation class.
        /// </summary>
        private static TSFPKennwerteIst GetKennwerteFromEnevModel(DIN18599Building pBuilding, P0Zone pZone, ResultsGEG20Building pEnEVResults)
        {
            TSFPKennwerteIst kenw = new TSFPKennwerteIst();
            kenw.anlagen_technik = new TSFPKennwerteAnlagentechnik();
            kenw.anlagen_technik.verteil_effizienz = Calculate_Verteileffizienz(pBuilding);
            kenw.anlagen_technik.tww_erzeugereffizienz = Calculate_dhw_generator_efficiency(pBuilding);
            kenw.anlagen_technik.heizung_erzeugereffizienz = Calculate_heat_generator_efficiency(pBuilding);
            kenw.anlagen_technik.luft_eff_klasse = GetLuftAnlageKlasse(pBuilding);
            return kenw;
        }

        /// <summary>
        /// Averages the eight distribution marks but only counts those above zero, so the -1
        /// returned for "nothing to grade" leaves both the sum and the count unchanged. Example:
        /// storage 1, heating pipes 4, emission 4, flow temperature 7 and the rest -1 give
        /// (1+4+4+7)/4 = 4.0. If no mark is positive, cStuff stays 0 and the float division 0/0
        /// yields NaN.
        /// </summary>
        private static float Calculate_Verteileffizienz(DIN18599Building pBuilding)
        {
            float vEffizient = 0f;
            float vTemp;
            int cStuff = 0;
            vTemp = Calculate_heizung_speichereffizienz(pBuilding);
            if (vTemp > 0)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            vTemp = Calculate_heizung_rohrdaemmung(pBuilding);
            if (vTemp > 0)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            vTemp = Calculate_heizung_pumpen(pBuilding);
            if (vTemp > 0)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            vTemp = Calculate_heizung_uebergaben(pBuilding);
            if (vTemp > 0)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            vTemp = Calculate_heizung_vorlauf(pBuilding);
            if (vTemp > 0f)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            vTemp = Calculate_brauchwasser_rohrdaemmung(pBuilding);
            if (vTemp > 0f)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            vTemp = Calculate_brauchwasser_speichereffizienz(pBuilding);
            if (vTemp > 0f)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            vTemp = Calculate_brauchwasser_pumpen(pBuilding);
            if (vTemp > 0f)
            {
                vEffizient += vTemp;
                cStuff++;
            }
            return vEffizient / cStuff;
        }

        /// <summary>
        /// Grades heating flow temperature from the mean design flow temperature of the heating
        /// circuits that have at least one distribution. Example: circuits at 55 and 75 °C average
        /// 65 and fall in the yellow band (above 55, up to 70); above 70 is red. No such circuit
        /// returns -1.
        /// </summary>
        public static float Calculate_heizung_vorlauf(DIN18599Building pBuilding)
        {
            float foundTempo = 0f;
            int cTempo = 0;
            foreach (P5HeatWaterCircuit circuit in pBuilding.CircuitHeatWater.Values)
            {
                if (circuit.Distributions.Count > 0)
                {
                    foundTempo += circuit.OperatingData.Configuration.ftheta_VA;
                    cTempo++;
                }
            }
            if (cTempo == 0)
            {
                return -1f;
            }
            float vorlAvg = foundTempo / cTempo;
            if (vorlAvg <= 55f)
            {
                return ClassGreen;
            }
            if (vorlAvg <= 70f)
            {
                return ClassYellow;
            }
            return ClassRed;
        }

        /// <summary>
        /// Grades heating pipe insulation by the length-weighted mean U of all pipes in all heating
        /// circuits. Example: 10 m at 0.2 and 30 m at 0.3 give (2 + 9) / 40 = 0.275, which is above
        /// 0.255 and up to 0.30, so yellow 4.0.
        /// </summary>
        public static float Calculate_heizung_rohrdaemmung(DIN18599Building pBuilding)
        {
            float summLUA = 0f;
            float summL = 0f;
            foreach (P5HeatWaterCircuit circuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatDistribution distribution in circuit.Distributions)
                {
                    foreach (P58CircuitPipeComponent pipe in distribution.Pipes)
                    {
                        summLUA += pipe.fL * pipe.fU;
                        summL += pipe.fL;
                    }
                }
            }
            // -1 is returned when the sum of length times U is zero, which covers buildings
            // without heating pipes and pipes with zero length or U.
            if (summLUA == 0)
            {
                return -1f;
            }
            float avgLU = summLUA / summL;
            if (avgLU <= 0.20f)
            {
                return ClassGreen;
            }
            if (avgLU <= 0.255f)
            {
                return ClassLightGreen;
            }
            if (avgLU <= 0.30f)
            {
                return ClassYellow;
            }
            if (avgLU <= 0.40f)
            {
                return ClassOrange;
            }
            return ClassRed;
        }

        /// <summary>
        /// Same length-weighted U grading and thresholds as for heating pipes, but over the pipes
        /// of the domestic hot-water circuits.
        /// </summary>
        public static float Calculate_brauchwasser_rohrdaemmung(DIN18599Building pBuilding)
        {
            float summLUA = 0f;
            float summL = 0f;
            foreach (P8DHWCircuit circuit in pBuilding.CircuitDHW.Values)
            {
                foreach (P8DHWDistribution distribution in circuit.Distributions)
                {
                    foreach (P58CircuitPipeComponent pipe in distribution.Pipes)
                    {
                        summLUA += pipe.fL * pipe.fU;
                        summL += pipe.fL;
                    }
                }
            }
            if (summLUA == 0)
            {
                return -1f;
            }
            float avgLU = summLUA / summL;
            if (avgLU <= 0.20f)
            {
                return ClassGreen;
            }
            if (avgLU <= 0.255f)
            {
                return ClassLightGreen;
            }
            if (avgLU <= 0.30f)
            {
                return ClassYellow;
            }
            if (avgLU <= 0.40f)
            {
                return ClassOrange;
            }
            return ClassRed;
        }

        /// <summary>
        /// Sorts every pump in the heating distributions into three groups by fC1: at least 0.9, at
        /// least 0.75, or below. Only which groups occur matters, not how many pumps each holds.
        /// </summary>
        public static float Calculate_heizung_pumpen(DIN18599Building pBuilding)
        {
            bool isHocheff = false;
            bool isEff = false;
            bool isAlt = false;
            foreach (P5HeatWaterCircuit circuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatDistribution distribution in circuit.Distributions)
                {
                    foreach (P58CircuitPumpComponent pumpc in distribution.Pumps)
                    {
                        if (pumpc.fC1 >= 0.9f)
                        {
                            isHocheff = true;
                        }
                        else if (pumpc.fC1 >= 0.75f)
                        {
                            isEff = true;
                        }
                        else
                        {
                            isAlt = true;
                        }
                    }
                }
            }

            #region Bewertung
            //###  Heiz - Pumpen ###
            //grün: alle Heizkreispumpen in den Heizkreisen sind hocheffizient
            //hellgrün: Mix aus hocheffizient und effizient
            //gelb: nur effizient
            //orange: Mix aus effizient bzw. alt
            //rot: alt
            #endregion

            if (isHocheff && !isEff && !isAlt)
            {
                // The cases below cover all seven non-empty combinations of groups; a mix of the
                // best and worst groups, with or without the middle one, is rated yellow.
                return ClassGreen;
            }
            if (isHocheff && isEff && !isAlt)
            {
                return ClassLightGreen;
            }
            if (!isHocheff && isEff && !isAlt)
            {
                return ClassYellow;
            }
            if (!isHocheff && isEff && isAlt)
            {
                return ClassOrange;
            }
            if (!isHocheff && !isEff && isAlt)
            {
                return ClassRed;
            }
            if (isHocheff && !isEff && isAlt)
            {
                return ClassYellow;
            }
            if (isHocheff && isEff && isAlt)
            {
                return ClassYellow;
            }
            // Reached only when no pump was found, i.e. all three flags are false.
            return -1f;
        }

        /// <summary>
        /// Same grouping and rating table as the heating pumps, with fC1 thresholds of 0.5 and 0.25
        /// applied to the pumps of the hot-water distributions.
        /// </summary>
        public static float Calculate_brauchwasser_pumpen(DIN18599Building pBuilding)
        {

            bool isHocheff = false;
            bool isEff = false;
            bool isAlt = false;
            foreach (P8DHWCircuit circuit in pBuilding.CircuitDHW.Values)
            {
                foreach (P8DHWDistribution distribution in circuit.Distributions)
                {
                    foreach (P58CircuitPumpComponent pumpc in distribution.Pumps)
                    {
                        if (pumpc.fC1 >= 0.5f)
                        {
                            isHocheff = true;
                        }
                        else if (pumpc.fC1 >= 0.25f)
                        {
                            isEff = true;
                        }
                        else
                        {
                            isAlt = true;
                        }
                    }
                }
            }

            #region Bewertung
            //### TWW - Sytem Pumpen ###
            //grün: alle Zirkulationspumpen in den TWW - RL sind hocheffizient
            //hellgrün: Mix aus hocheffizient und effizient
            //gelb: nur effizient
            //orange: Mix aus effizient bzw. alt
            //rot: alt
            #endregion

            if (isHocheff && !isEff && !isAlt)
            {
                return ClassGreen;
            }
            if (isHocheff && isEff && !isAlt)
            {
                return ClassLightGreen;
            }
            if (!isHocheff && isEff && !isAlt)
            {
                return ClassYellow;
            }
            if (!isHocheff && isEff && isAlt)
            {
                return ClassOrange;
            }
            if (!isHocheff && !isEff && isAlt)
            {
                return ClassRed;
            }
            if (isHocheff && !isEff && isAlt)
            {
                return ClassYellow;
            }
            if (isHocheff && isEff && isAlt)
            {
                return ClassYellow;
            }
            // Reached only when the hot-water distributions contain no pump.
            return -1f;
        }

        /// <summary>
        /// Gives every emission component of every heating circuit a mark and returns the mean. The
        /// test applies to ctr_1 of fDeltaTheta: certified units get 1 up to 0.5, 4 up to 1.4 and 7
        /// above; all other units get 4 up to 1.4 and 7 above.
        /// </summary>
        public static float Calculate_heizung_uebergaben(DIN18599Building pBuilding)
        {
            float marking = 0f;
            int nComponents = 0;
            foreach (P5HeatWaterCircuit circuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatEmissionComponent emissionc in circuit.Emissions)
                {
                    // A component counts as certified only if its Emission is a P5EmissionData
                    // with bCertifiedProduct set; any other emission type takes the uncertified
                    // branch.
                    if ((emissionc.Emission is P5EmissionData) && (emissionc.Emission as P5EmissionData).bCertifiedProduct)
                    {
                        // Only units marked as certified products reach the best mark, at a surface
                        // temperature difference of 0.5 or less; uncertified units at 0.9 or less get
                        // the middle mark (yellow). Above 1.4 both get the worst mark.
                        if (emissionc.fDeltaTheta.ctr_1 <= 0.5f)
                        {
                            marking += 1f;
                        }
                        else if (emissionc.fDeltaTheta.ctr_1 <= 1.4)
                        {
                            marking += 4f;
                        }
                        else
                        {
                            marking += 7f;
                        }
                    }
                    else
                    {
                        if (emissionc.fDeltaTheta.ctr_1 <= 0.9f)
                        {
                            marking += 4f;
                        }
                        else if (emissionc.fDeltaTheta.ctr_1 <= 1.4f)
                        {
                            marking += 4f;
                        }
                        else
                        {
                            marking += 7f;
                        }
                    }
                    // Every component is counted exactly once, so the result is a plain mean, e.g.
                    // marks 1, 4 and 7 give 4.0.
                    nComponents++;
                }
            }
            // Circuits without emission components contribute nothing; if none exist at all the
            // method returns -1.
            if (nComponents == 0)
            {
                return -1f;
            }
            return marking / nComponents;

            #region Bewertung
            //Heizung :: Übergabe
            //grün: mit zerfizierte Einheiten mit ΔΘOberflaeche von <= 0,5
            //hellgrün: Mix aus gutem und mäßigem ΔΘOberflaeche
            //gelb: ohne zertifizierte Einheiten mit ΔΘOberflaeche =< 0,9K
            //orange: Mix aus mäßigem und schlechten
            //rot: schlechtes ΔΘOberflaeche > 1,4K
            #endregion
        }

        /// <summary>
        /// Marks each storage of each heating generation unit by comparing its standby loss fq_B_s
        /// with two limits that grow with volume fV_s. Example for 300 l: limit A is about 0.1869 ×
        /// 6.50 ≈ 1.21 and limit B about 0.5 + 9.79 ≈ 10.29, so a loss of 1.0 gets 1, 5 gets 4 and
        /// 12 gets 7.
        /// </summary>
        public static float Calculate_heizung_speichereffizienz(DIN18599Building pBuilding)
        {
            float marking = 0f;
            int nComponents = 0;
            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (P58StorageComponent storage in unit.Storage)
                {
                    // Math.Pow works in double, so the comparison is done in double precision.
                    if (storage.fq_B_s <= 0.1869f * Math.Pow(storage.fV_s, 0.328100f))
                    {
                        marking += 1f;
                    }
                    else if (storage.fq_B_s <= (0.5f + Math.Pow(storage.fV_s, 0.4f))) 
                    {
                        marking += 4f;
                    }
                    else
                    {
                        marking += 7f;
                    }
                    nComponents++;
                }
            }
            if (nComponents == 0)
            {
                return -1f;
            }
            // Plain mean of the per-storage marks; -1 when the heating units have no storage.
            return marking / nComponents;

            #region Bewertung
            //### HEIZUNG System Warmwasser ###
            //grün: alle Puffer- und Speicher-Volumenstroms aus dem Bereich A (qBs <= 0,1869*Vs^0,3281)
            //hellgrün: Mix aus den Rechenvorschriften
            //gelb: mind 50% aller Speicher haben Wärmeverlustrate innerhalb des Bereich B (qBs <= 0,5+Vs^0,4)
            //orange: Mix an Werten aus Rechenvorschrift + ein Teil Schlecht
            //rot: alle im Bereich C
            #endregion
        }

        /// <summary>
        /// Marks domestic hot-water storages the same way as heating storages, but with separate
        /// limit formulas for volumes up to 1000 and above. Example: a 300 l storage has limit A of
        /// about 0.6745 × 6.50 ≈ 4.38, so a loss of 3 gets mark 1.
        /// </summary>
        public static float Calculate_brauchwasser_speichereffizienz(DIN18599Building pBuilding)
        {
            float marking = 0f;
            int nComponents = 0;
            foreach (P8DHWGenerationUnit unit in pBuilding.UnitDHW.Values)
            {
                foreach (P58StorageComponent storage in unit.Storage)
                {
                    if (storage.fV_s <= 1000f)
                    {
                        if (storage.fq_B_s <= 0.6745 * Math.Pow(storage.fV_s, 0.328100f))
                        {
                            marking += 1f;
                        }
                        else if (storage.fq_B_s <= (0.8f + (0.02f * Math.Pow(storage.fV_s, 0.77f)))) 
                        {
                            marking += 4f;
                        }
                        else
                        {
                            marking += 7f;
                        }
                    }
                    else
                    {
                        if (storage.fq_B_s <= 0.6745 * Math.Pow(storage.fV_s, 0.328100f))
                        {
                            marking += 1f;
                        }
                        else if (storage.fq_B_s <= (0.5f + (0.39f * Math.Pow(storage.fV_s, 0.35f))))
                        {
                            marking += 4f;
                        }
                        else
                        {
                            marking += 7f;
                        }
                    }
                    nComponents++;
                }
            }
            if (nComponents == 0)
            {
                return -1f;
            }
            // Plain mean of the per-storage marks; -1 when the hot-water units have no storage.
            return marking / nComponents;

            #region Bewertung
            //### TWW System - Speichereffizienz ###
            //grün: alle Puffer- und Speicher auf Bereich A
            //hellgrün: Mix aus Effizient und kleine Flächen
            //gelb: mind 50% aller Speicher haben Wärmeverlustrate innerhalb des Bereich B
            //orange: Mix an Werten aus Rechenvorschrift + ein Teil Schlecht
            //rot: alle im Bereich C
            #endregion
        }

        /// <summary>
        /// Ratio of the building's DHW primary energy to the summed b, d, ce and s parts of all DHW
        /// generation units. A zero sum gives infinity or NaN from float division instead of an
        /// exception.
        /// </summary>
        private static float Calculate_dhw_generator_efficiency(DIN18599Building pBuilding)
        {
            float q_p_dhw_including_aux_part = pBuilding.PrimaryEnergyTotal.Q_p_in.DHW.fValue;
            float q_w_dhw = GetQwDHW(pBuilding);
            return q_p_dhw_including_aux_part / q_w_dhw;
        }
        /// <summary>
        /// Derives one ventilation class for the whole building from all zones' residential
        /// mechanical ventilation domains and all ventilation units.
        /// </summary>
        private static TLueftungsEffKlasse GetLuftAnlageKlasse(DIN18599Building pBuilding)
        {
            float lowestWRG = -1f;
            float highestPLX = -1f;

            bool hasUnitUndefinedWRGCertification = false;
            bool hasUnitUNGCE = false;
            bool hasUnitTimeCE = false;
            bool hasUnitSituationalCE = false;

            bool hasUnitOpen = false;
            bool hasUnitWRG = false;


            foreach (DIN18599DataModel.P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                // A zone without any mechanical ventilation domain marks the building as
                // undefined, which later forces LEK_FREI regardless of the other units.
                if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count == 0)
                {
                    hasUnitUndefinedWRGCertification = true;
                }
                foreach (P6RVDomain vent in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    switch (vent.enRVSystem)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem:
                            hasUnitOpen = true;
                            break;

                        case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
                            hasUnitWRG = true;
                            break;

                        case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem:
                            hasUnitWRG = true;
                            break;

                        case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.SupplySystem:
                            hasUnitUndefinedWRGCertification = true;
                            break;
                    }
                    // A design supply air change rate up to 0.35 sets the situational flag; any
                    // higher value sets the other control flag.
                    if (vent.fn_mech_ZUL_design <= 0.350)
                    {
                        hasUnitSituationalCE = true;
                    }
                    else
                    {
                        hasUnitUNGCE = true;
                    }
                }
            }

            // Finds the lowest heat-recovery efficiency and the highest fp_el_Vent across all
            // ventilation units; -1 marks "not set yet" and is replaced by the first unit's value.
            foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit rVSystem in pBuilding.UnitRV.Values)
            {
                if (lowestWRG < 0)
                {
                    lowestWRG = rVSystem.feta_WRG;
                }
                else
                {
                    lowestWRG = Math.Min(rVSystem.feta_WRG, lowestWRG);
                }
                if (highestPLX < 0)
                {
                    highestPLX = rVSystem.fp_el_Vent;
                }
                else
                {
                    highestPLX = Math.Max(rVSystem.fp_el_Vent, highestPLX);
                }
            }

            // Priority order: undefined first, then exhaust systems, then systems with heat
            // recovery, and LEK_FREI as the fallback.
            if (hasUnitUndefinedWRGCertification)
            {
                return TLueftungsEffKlasse.LEK_FREI;
            }
            if (hasUnitOpen)
            {
                // For exhaust systems the higher-rate flag wins when both flags are set.
                if (hasUnitUNGCE)
                {
                    return TLueftungsEffKlasse.LEK_UNG_ABL;
                }
                else if (hasUnitTimeCE)
                {
                    return TLueftungsEffKlasse.LEK_ZEIT_ABL;
                }
                else if (hasUnitSituationalCE)
                {
                    return TLueftungsEffKlasse.LEK_BED_ABL;
                }
            }
            if (hasUnitWRG)
            {
                // All four heat-recovery classes require the highest fp_el_Vent to be at most
                // 0.45. Example: lowest 0.82 and highest 0.40 fail the 0.85 test and pass the 0.80
                // test, giving LEK_SENS_PH.
                if (lowestWRG >= 0.85f && highestPLX <= 0.45f)
                {
                    return TLueftungsEffKlasse.LEK_SENS_EFF_WRG;
                }
                if (lowestWRG >= 0.80f && highestPLX <= 0.45f)
                {
                    return TLueftungsEffKlasse.LEK_SENS_PH;
                }
                if (lowestWRG >= 0.75f && highestPLX <= 0.45f)
                {
                    return TLueftungsEffKlasse.LEK_EFF_WRG; 
                }
                if (lowestWRG >= 0.50f && highestPLX <= 0.45f)
                {
                    return TLueftungsEffKlasse.LEK_WRG;
                }
            }
            // Also reached when no ventilation unit exists, because lowestWRG then stays -1 and
            // fails every heat-recovery threshold.
            return TLueftungsEffKlasse.LEK_FREI;
        }
        /// <summary>
        /// Ratio of heating primary energy to the summed loss and output parts returned by
        /// GetQhHeating; a zero sum gives infinity or NaN.
        /// </summary>
        private static float Calculate_heat_generator_efficiency(DIN18599Building pBuilding)
        {
            float q_p_heating_incl_aux_part = pBuilding.PrimaryEnergyTotal.Q_p_in.Heating.fValue;
            float q_h_heating = GetQhHeating(pBuilding);
            return q_p_heating_incl_aux_part / q_h_heating;
        }

        /// <summary>
        /// General balance figures: A_N and V_e rounded with banker's rounding, envelope area A,
        /// and n50 taken from the passed zone.
        /// </summary>
        private static TBilanzKennwerteAllgemein GetTBilanzAllgemeinFromEnevModel(DIN18599Building pBuilding, P0Zone pZone, ResultsGEG20Building pEnEVResults)
        {
            TBilanzKennwerteAllgemein basicStats = new TBilanzKennwerteAllgemein();
            basicStats.AN = (int)Math.Round(pEnEVResults.Residential.fA_N);   //Wohneinheits Fläche insgesamt.
            // The number of storeys is stored as text in the project object.
            basicStats.anzahl_geschosse = pBuilding.BuildingGeometry.sn_G.ToString();
            basicStats.anzahl_WE = null;
            basicStats.A_huelle = pEnEVResults.Residential.fA;
            basicStats.luftwechselrate = pZone.ResultsParameterZone.fn_50;
            basicStats.Ve = (int)Math.Round(pEnEVResults.Residential.fV_e);

            // Called without a zone, so this is the area-weighted surcharge over all zones, not
            // just the residential zone.
            basicStats.wbrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding);

            return basicStats;
        }

        /// <summary>
        /// Sorts the zone's construction elements into envelope parts, adding each area and U ×
        /// area, and afterwards divides to get area-weighted U-values.
        /// </summary>
        private static TBilanzKennwerteBauteile GetTBilanzBauteileFromEnevModel(P0Zone pZone)
        {
            TBilanzKennwerteBauteile core = new TBilanzKennwerteBauteile();
            foreach (P0ConstructionElement pCe in pZone.ConstructionElements.Values)
            {
                // Roofs on the system boundary count as roof unless their heating-case adjacency
                // is ZoneOutside.
                if (pCe.Fx.enumConstructionElementType == (short)P2Enums.ConstructionElementType.Roof_SystemBoundary && (pCe.GetResultsForCe(pZone.strObjectID).enAdjacentToCaseHeating != P2Enums.AdjacentTo.ZoneOutside))
                {
                    core.A_dach += pCe.fA;
                    core.U_dach += pCe.ResultsParameter.fU * pCe.fA;
                }
                else if (pCe.Fx.enumConstructionElementType != (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace)
                {
                    core.A_wand += pCe.fA;
                    core.U_wand += pCe.ResultsParameter.fU * pCe.fA;
                }
                else if (pCe.GetResultsForCe(pZone.strObjectID).enAdjacentToCaseHeating != P2Enums.AdjacentTo.ZoneGround)
                {
                    core.A_boden += pCe.fA;
                    core.U_boden += pCe.ResultsParameter.fU * pCe.fA;
                }
                else if (pCe.Fx.enumConstructionElementType != (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace)
                {
                    foreach (P0FenestrationSystem pFs in pCe.FenestrationSystems)
                    {
                        core.A_fenster += pFs.fA;
                        core.U_fenster += pFs.ResultsParameter.fU * pCe.fA;
                    }
                }
                else if (pCe.Fx.enumConstructionElementType != (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace)
                {
                    core.A_DFF += pCe.fA;
                    core.U_DFF += pCe.ResultsParameter.fU * pCe.fA;
                }
            }
            // Each U sum is divided only when its area is positive, so empty parts keep U 0.
            // Example: walls of 50 m² at 0.3 and 150 m² at 0.2 give (15 + 30) / 200 = 0.225.
            if (core.A_dach > 0)
                core.U_dach /= core.A_dach;
            if (core.A_wand > 0)
                core.U_wand /= core.A_wand;
            if (core.A_boden > 0)
                core.U_boden /= core.A_boden;
            if (core.A_fenster > 0)
                core.U_fenster /= core.A_fenster;
            if (core.A_DFF > 0)
                core.U_DFF /= core.A_DFF;
            return core;
        }

        /// <summary>
        /// Returns a new, empty energy-details object; no field is filled from the building.
        /// </summary>
        private static TBilanzKennwerteEnergieIst GetEnergyDetailsFromEnevModel(DIN18599Building pBuilding, P0Zone pZone)
        {
            TBilanzKennwerteEnergieIst tBKEnergie = new TBilanzKennwerteEnergieIst();
            return tBKEnergie;
        }
        /// <summary>
        /// Returns 0 for every building.
        /// </summary>
        private static float GetMEnergyTotalHeating(DIN18599Building pBuilding)
        {
            return 0f;
        }

        /// <summary>
        /// Source Information come only from GEG-Legacy DINData. Sinks and Sources need to be converted to Coolings and Heatings Sink for reusability.
        /// </summary>
        /// <param name="arrZones">An Array of Zones</param>
        /// <param name="sType">0: Heizung Sink, 1: Lüftung Sink, 2: Beleuchtung Source, 3: Equipment Source</param>
        public static int GetSinksOrSources(DIN18599DataModel.P0GeneralModel.P0Zone[] arrZones, short sType)
        {
            // Adds up, over all zones with monthly results, one sink or source term per month
            // weighted by that month's d_nutz value. An sType other than 0 to 3 adds nothing and
            // returns 0.
            float q_value = 0.0f;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone pZone in arrZones)
            {
                // Zones without a Q_h_b_a result are skipped entirely.
                if (pZone.P2Results.Q_h_b_a != null)
                {
                    // Runs over twelve months, so d_nutz and Q_b_mth must both hold at least
                    // twelve entries.
                    for (int i = 0; i < 12; i++)
                    {
                        float _tempZoneArea = pZone.ResultsParameterZone.d_nutz[i];  //12 ist absolut Konstant.
                        switch (sType)
                        {
                            case 0:
                                //Heizung Sink:
                                q_value += pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.fValue * _tempZoneArea;
                                break;
                            case 1:
                                q_value += pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_V.fValue * _tempZoneArea;
                                break;
                            case 2:
                                q_value += pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_S.fValue * _tempZoneArea;
                                break;
                            case 3:
                                q_value += pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_I_source.fValue * _tempZoneArea;
                                break;
                        }
                    }
                }
            }
            // The cast truncates toward zero, e.g. 1234.9 becomes 1234.
            return (int)q_value;
        }

        /// <summary>
        /// Reference limits: specific transmission loss for existing buildings and primary energy
        /// limits per m² of A_N.
        /// </summary>
        private static TBilanzKennwerteEnEVRef GetEnEVRefFromEnevModel(DIN18599Building pBuilding, P0Zone pZone, ResultsGEG20Building pEnEVResults)
        {
            TBilanzKennwerteEnEVRef enevref = new TBilanzKennwerteEnEVRef();
            // The new-building transmission limit is set only for EnEV16 calculations of
            // non-existing buildings; otherwise HT_spez_neubau keeps its default.
            if (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16" && !(pBuilding.InputEnEV.bIsExistingBuilding))  //wir wollen nur bei Neubauten die Werte von der anderen weg.
            {
                enevref.HT_spez_neubau = Math.Min(pEnEVResults.Residential.fH_T_max, pEnEVResults.Residential.fH_T_Ref_KfW);
            }
            enevref.HT_spez_bestand = pEnEVResults.Residential.fH_T_max;
            // Both primary energy limits are divided by A_N, so an A_N of zero gives infinity or
            // NaN.
            enevref.qp_spez_neubau = pEnEVResults.Residential.fQ_p_max_NewBuildings / pEnEVResults.Residential.fA_N;
            enevref.qp_spez_bestand = pEnEVResults.Residential.fQ_p_max / pEnEVResults.Residential.fA_N;
            return enevref;
        }

        /// <summary>
        /// Builds heating plant details from the heating generation units. A unit whose annual
        /// energy exceeds _tempMostPower supplies the rated output and generator data, and the name
        /// of any other unit is appended to weitere.
        /// </summary>
        private static TBilanzKennwerteAnlageHzIst GetHeatingDetails(DIN18599Building pBuilding)
        {
            float _tempWQHeat = 0f;
            float _tempMostPower = 0f;
            TBilanzKennwerteAnlageHzIst tbair = new TBilanzKennwerteAnlageHzIst();
            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                if (unit.ResultsEnergy.Annual.fValue > _tempMostPower)          //If we do not take the biggest heating source, the multiple heatings don't work at all
                {
                    _tempWQHeat = 0f;
                    tbair.leistung = unit.OperatingData.fQdot_N;
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        // Solar generators are skipped here; only other generators supply year of
                        // manufacture, energy carrier and its non-renewable primary factor.
                        if (!(generator is P58HeatGeneratorSolarComponent))  //Solarheatsec is not important.
                        {
                            if (generator.fQ_outg_g.fValue > _tempWQHeat)
                            {
                                // The energy source is looked up by the generator's carrier ID and
                                // its fields are read without a null check.
                                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource _tempEnergySource = pBuilding.GetEnergySource(generator.strEnergySource);
                                tbair.baujahr = generator.Generator.sGeneratorAge.ToString();
                                tbair.baujahr_ergaenzung = "";
                                tbair.energietraegerName = _tempEnergySource.strName;
                                tbair.primaer_faktor = _tempEnergySource.ff_p_notRenewable;
                            }
                        }
                    }
                }
                else { tbair.weitere += ", " + unit.strName; }
            }
            return tbair;
        }

        /// <summary>
        /// Solar share of hot-water generation: the solar yield of all solar generators divided by
        /// the hot-water output of the DHW units and of the heating units that contain a solar
        /// generator. Example: 1500 solar over 6000 output gives 0.25.
        /// </summary>
        private static float GetDHWSolarPart(DIN18599Building pBuilding)
        {
            float _tempHEating = 0f;
            float _tempSolar = 0f;
            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                bool hasSolar = false;
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    if (generator is P58HeatGeneratorSolarComponent)
                    {
                        hasSolar = true;
                        _tempSolar += (generator as P58HeatGeneratorSolarComponent).fQ_w_sol.fValue;
                    }
                }
                // Heating units without a solar generator do not add their hot-water output, so
                // they do not dilute the share.
                if (hasSolar)
                {
                    _tempHEating +=  unit.ResultsEnergy.Annual.fQ_w.outg;
                }
            }
            foreach (P8DHWGenerationUnit unit in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    if (generator is P58HeatGeneratorSolarComponent)
                    {
                        _tempSolar += (generator as P58HeatGeneratorSolarComponent).fQ_w_sol.fValue;
                    }
                }
                _tempHEating +=  unit.ResultsEnergy.Annual.fQ_w.outg;
            }
            // Returns 0 instead of dividing when there is no hot-water output at all.
            if (_tempHEating == 0)
            {
                return 0f;
            }
            return _tempSolar / _tempHEating;
        }

        /// <summary>
        /// Fills ventilation figures from the ventilation units; each loop pass overwrites the
        /// previous one, so the last unit enumerated sets WRG_Grad.
        /// </summary>
        private static TBilanzKennwerteLueftung GetLuftKK(DIN18599Building pBuilding, P0Zone pZone)
        {
            TBilanzKennwerteLueftung tbkVent = new TBilanzKennwerteLueftung();
            foreach (P6RVSystemUnit ventsys in pBuilding.UnitRV.Values)
            {
                // Heat-recovery efficiency as a percentage with three decimals in the current
                // culture, e.g. 0.85 gives 85 followed by three decimal places.
                tbkVent.WRG_Grad = string.Format("{0:n3}",ventsys.feta_WRG * 100); 
                tbkVent.anlagenTyp = GetLuftAnlageKlasse(pBuilding);                      //ist eigentlich nicht TKG aber halt. Es ist auch in der Energieklasse.
            }
            return tbkVent;
        }
        /// <summary>
        /// Returns the first zone, in the Zones enumeration order, whose non-residential flag is
        /// false, or null if every zone is non-residential.
        /// </summary>
        public static P0Zone GetFirstResidentialZone(DIN18599Building pBuilding)
        {
            foreach (P0Zone pZone in pBuilding.Zones.Values)
            {
                if (pZone.ResultsParameterZone.bIsNonResidentialZone == false)
                {
                    return pZone;
                }
            }
            return null;
        }

        /// <summary>
        /// Sums, for every heat generation unit, the b, d, ce and s parts of heating, of the extra
        /// heating share (fQ_h_ac) and of ventilation heating, plus the heat output fQ_h_r.outg.
        /// </summary>
        private static float GetQhHeating(DIN18599Building pBuilding)
        {
            float q_h_heating_inc_aux = 0.0f;
            foreach (var heatgenerationunit in pBuilding.GetAllHeatGenerationUnits())
            {
                q_h_heating_inc_aux += heatgenerationunit.ResultsEnergy.Annual.fQ_h.b + heatgenerationunit.ResultsEnergy.Annual.fQ_h.d + heatgenerationunit.ResultsEnergy.Annual.fQ_h.ce + heatgenerationunit.ResultsEnergy.Annual.fQ_h.s + heatgenerationunit.ResultsEnergy.Annual.fQ_h_r.outg + heatgenerationunit.ResultsEnergy.Annual.fQ_h_ac.b + heatgenerationunit.ResultsEnergy.Annual.fQ_h_ac.d + heatgenerationunit.ResultsEnergy.Annual.fQ_h_ac.ce + heatgenerationunit.ResultsEnergy.Annual.fQ_h_ac.s + heatgenerationunit.ResultsEnergy.Annual.fQ_rv.b + heatgenerationunit.ResultsEnergy.Annual.fQ_rv.d + heatgenerationunit.ResultsEnergy.Annual.fQ_rv.ce + heatgenerationunit.ResultsEnergy.Annual.fQ_rv.s;
            }
            return q_h_heating_inc_aux;
        }
        /// <summary>
        /// Sums the b, d, ce and s parts of hot-water energy over all DHW generation units; this is
        /// the denominator of the DHW generator ratio.
        /// </summary>
        private static float GetQwDHW(DIN18599Building pBuilding)  //This is needed to Calculate the real efficiency to damn DIN. (Q_w - DHW + the inefficiencies, plus PHs!, distributions etc.)
        {
            float q_w_dhw_including_aux_part = 0.0f;
            foreach (var dhwgenerationunit in pBuilding.GetAllDHWGenerationUnits())
            {
                q_w_dhw_including_aux_part += dhwgenerationunit.ResultsEnergy.Annual.fQ_w.b + dhwgenerationunit.ResultsEnergy.Annual.fQ_w.d + dhwgenerationunit.ResultsEnergy.Annual.fQ_w.ce + dhwgenerationunit.ResultsEnergy.Annual.fQ_w.s;
            }
            return q_w_dhw_including_aux_part;
        }
        /// <summary>
        /// With a zone, maps that zone's thermal-bridge mode to its surcharge in W/(m²K); without
        /// one, returns the area-weighted mean over all zones.
        /// </summary>
        public static float GetHeatBridgeSurcharge(DIN18599Building pBuilding, P0Zone pZone = null)
        {
            if (pZone != null)
            {
                switch (pZone.enumModeThermalBridge)
                {
                    case (short)P2Enums.ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        return 0.0f;
                    case (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
                        return 0.1f;
                    case (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
                        return 0.15f;
                    case (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:
                        return 0.05f;
                    case (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
                        return 0.03f;
                    case (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        // The calculated surcharge is rounded to three decimals by formatting with
                        // n3 and parsing back in the current culture.
                        return float.Parse(pZone.fdelta_U_wb_calculated.ToString("n3"));
                    case (short)P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                    // Linear thermal-bridge coefficients and any unknown mode both give no flat
                    // surcharge.
                    default:
                        return 0.0f;
                }
            }
            float DBhigh = 0f;
            float FlutterDBhigh = 0f;
            // Weights each zone's surcharge by the zone area A. Example: 100 m² at 0.05 and 300 m²
            // at 0.10 give 35 / 400 = 0.0875, which the rounding at the end turns into 0.088.
            foreach (P0Zone _tempZone in pBuilding.Zones.Values)
            {
                DBhigh += GetHeatBridgeSurcharge(pBuilding, _tempZone) * _tempZone.ResultsParameterZone.A.fValue;
                FlutterDBhigh += _tempZone.ResultsParameterZone.A.fValue;
            }
            // A building without zones or with zero total area returns 0 instead of dividing.
            if (FlutterDBhigh > 0)
            {
                return float.Parse((DBhigh / FlutterDBhigh).ToString("n3"));
            }
            return 0.0f;
        }
    }
}
