/*
 * Works out whether a building meets the renewable-energy requirement. It turns each qualifying
 * generator or building property into a measure, expresses that measure's output as a share of the
 * building's total delivered heat and cold, and sums the weighted shares.
 * CalculateUseOfRenewableEnergies drives everything: it picks which building copy to read, chooses
 * the residential or non-residential result object, totals the output, runs the collectors in a
 * fixed order and finally evaluates every measure in CalculateResult. Collectors only append to
 * the shared Measures list, and the calculators read it back into per-category sums. The
 * bIsForBEG21 flag switches many rules between two variants.
 */
namespace UseOfRenewableEnergies
{
    using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
    using DIN18599DataModel.EnEV;
    using DIN18599DataModel.EnEV.Supplement2;
    using DIN18599DataModel.EnEV.Supplement2.Measures;
    using DIN18599DataModel.P0GeneralModel;
    using DIN18599DataModel.P1Navigator;
    using DIN18599DataModel.P6ResidentialVentilation;
    using DIN18599DataModel.P58HeatingDHWSystems;
    using System;
    using System.IO;
    using System.Runtime.Serialization.Formatters.Binary;
    using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
    using P7Cooling = DIN18599DataModel.P7Cooling;

    /// <summary>
    /// Class which provides Use of Renewable Energies HBF calculations.
    /// </summary>
    internal class UseOfRenewableEnergiesGeneral
    {
        /// <summary>
        /// Keeps the kernel for later recalculation and error reporting. kernelGEG23 is set only
        /// when the kernel is that subtype and otherwise stays null, so any use of it has to allow
        /// for null.
        /// </summary>
        protected internal UseOfRenewableEnergiesGeneral(TalveLio.KernelGEG20 kernel)
        {
            this.kernel = kernel;
            if (kernel is TalveLio.KernelGEG23) { this.kernelGEG23 = kernel as TalveLio.KernelGEG23; }
            // Fetched once here; CloneBuilding asks the kernel again instead of reading this
            // field.
            this.additionalInterfaces = this.kernel.GetAdditionalInterfaces();
        }

        protected BeldeRen.AdditionalInterfaces additionalInterfaces;
        /// <summary>
        /// The building passed to CalculateUseOfRenewableEnergies. Most collectors read generators
        /// and GEG results from here.
        /// </summary>
        protected DIN18599Building building;
        /// <summary>
        /// Either a clone of building with heat recovery switched off and recalculated, or building
        /// itself. The total output, regenerative cooling, district cooling, GetZetaAV and the AC
        /// term in GetHeatOutputWithHeatRecovery are all read from it.
        /// </summary>
        private DIN18599Building calculationBuilding;
        /// <summary>
        /// Taken from the building's EnEV input. Its flags gate whole collectors (heat pumps,
        /// boilers, CHP, solar, envelope) and select fEG sources.
        /// </summary>
        protected internal Supplement2Input supplement2Input;
        /// <summary>
        /// Points into ResultsGEG20, either the residential or the non-residential object. It is
        /// cleared by CollectTotalHeatOutput and then filled with measures and sums.
        /// </summary>
        protected Supplement2Result supplement2Result;
        protected bool bIsResidential;
        /// <summary>
        /// Set only in the residential branch. CollectDataSolar reads its sn_we to choose the
        /// collector-area factor.
        /// </summary>
        protected P0Zone residentialZone;
        protected DIN18599DataModel.EnEV.ResultsGEG20Building resultsGEG20;
        internal TalveLio.KernelGEG20 kernel;
        internal TalveLio.KernelGEG23 kernelGEG23;

        /// <summary>
        /// Returns false when ResultsGEG20 is missing, when the building has both residential and
        /// non-residential area, or when Residential results are absent; in those cases no measure
        /// is added. Otherwise it fills supplement2Result, computes the result and returns true. A
        /// clone may already have been built and recalculated before a false return.
        /// </summary>
        protected internal virtual bool CalculateUseOfRenewableEnergies(DIN18599Building pBuilding)
        {

            // Stored first, because HasHeatRecovery, CanCalculateWRG and CalculateBuilding read
            // this.building rather than the argument.
            this.building = pBuilding;



            // Evaluated on the original building before any clone exists.
            bool bHasHeatRecovery = this.HasHeatRecovery();
            // A no-heat-recovery variant is built only outside BEG21. In BEG21
            // CollectDataHeatRecovery returns early anyway, so calculationBuilding is simply the
            // original.
            if (this.CanCalculateWRG())
            {
                if (bHasHeatRecovery)
                {
                    // RemoveHeatRecovery and the recalculation below act on this clone, not on
                    // pBuilding.
                    this.calculationBuilding = this.CloneBuilding(this.building);
                    if (this.calculationBuilding != null)
                    {
                        RemoveHeatRecovery(this.calculationBuilding);
                        // Recalculated so that its results describe the demand without heat
                        // recovery. CollectTotalHeatOutput later takes the reference total fQ_outg
                        // from these results.
                        this.CalculateBuilding(this.calculationBuilding);
                    }
                    else
                    {
                        // Cloning failed, so null is returned after the error was reported. With
                        // the original as calculationBuilding, fQ_outg and
                        // GetHeatOutputWithHeatRecovery sum identical values, so
                        // CollectDataHeatRecovery adds no measure.
                        this.calculationBuilding = this.building;
                    }
                }
                else
                {
                    this.calculationBuilding = this.building;
                }
            }
            else
            {
                this.calculationBuilding = this.building;
            }

            // The argument is the same object as this.building here.
            this.supplement2Input = pBuilding.InputEnEV.Supplement2;

            this.resultsGEG20 = this.building.ResultsGEG20;
            // Nothing has been cleared or added yet when this returns false.
            if (this.resultsGEG20 == null) { return false; }

            // Treated as purely residential when Residential results exist and the non-residential
            // net floor area is practically zero (below 0.0001).
            if (this.resultsGEG20.Residential != null && this.resultsGEG20.NonResidential.fA_NGF < 0.0001f)
            {
                this.supplement2Result = this.resultsGEG20.Residential.UseOfRenewableEnergies;
                this.bIsResidential = true;
                // Takes a zone that is residential and heated or cooled. If several qualify, the
                // last one enumerated wins.
                foreach (P0Zone z in this.building.Zones.Values)
                {
                    if (!(z.ResultsParameterZone.bIsNonResidentialZone || z.ResultsParameterZone.IsNeitherHeatedNorCooled))
                    {
                        this.residentialZone = z;
                    }
                }
            }
            else if (this.resultsGEG20.Residential != null && this.resultsGEG20.Residential.fA_N < 0.0001f)
            {
                // Non-residential only when Residential results exist but their fA_N is
                // practically zero. Mixed buildings, and buildings without Residential results,
                // fall through to return false.
                this.supplement2Result = this.resultsGEG20.NonResidential.UseOfRenewableEnergies;
                this.bIsResidential = false;
            }
            else
            {
                return false;
            }

            // Must run before every collector. It clears the result and sets fQ_outg, which
            // CollectDataHeatRecovery compares against and the calculators divide by.
            this.CollectTotalHeatOutput(this.supplement2Result);

            this.CollectDataSolar();

            this.CollectDataElectricity();

            //2 Wärmepumpen
            this.CollectDataHeatPumps();

            //3 Heizkessel Bestand
            //4 Heizkessel
            this.CollectDataBiomassBoilers();

            //5 Kraft Wärmekopplung
            this.CollectDataKWKBiogas();

            //7 regenerative Kälteerzeugung
            this.CollectDataRegenerativeCooling();

            //9 "Andere" Wärmequellen
            this.CollectDataHeatRecovery();

            //10 Andere KWK-Anlagen
            this.CollectDataKWKOther();

            // Runs with no input flag gating it, like the electricity and regenerative cooling
            // collectors, unlike the heat pump, boiler, CHP and solar collectors.
            this.CollectDataDistrictHeatingCooling();

            // Adds no measures in this class. As a virtual step it runs after the district
            // heating/cooling collector and before the envelope check, so an override sees all
            // earlier measures.
            this.CollectDataFuelCell();

            //11 - EnEV Überprüfung
            if (!this.building.ResultsGEG20.bIsForBEG21)
            {
                // The envelope measure is skipped in BEG21. It receives calculationBuilding, but
                // the values it stores come from this.building's results.
                this.CollectDataEnEV(this.calculationBuilding);
            }

            //Ergebnis final berechnen
            this.CalculateResult(pBuilding, this.supplement2Result);
            // Only reached after CalculateResult has set fEG_total and bSupplement2Fulfilled.
            return true;
        }

        /// <summary>
        /// Runs the full kernel calculation on the given, normally cloned, building with errors and
        /// warnings suppressed, so problems in the modified copy are not reported. The variant is
        /// chosen by the original building's BEG21 flag.
        /// </summary>
        protected virtual void CalculateBuilding(DIN18599Building pBuilding)
        {
            this.kernel.GetEventHandling().SwitchOffErrorsAndWarnings(true);

            if (this.building.ResultsGEG20.bIsForBEG21)
                this.kernel.s_m_CalculateForBeg21_Postprocessing(pBuilding);
            else
                this.kernel.CalculateForGEG20(pBuilding);

            // Switched back on so that later calculations report normally again.
            this.kernel.GetEventHandling().SwitchOffErrorsAndWarnings(false);
        }

        /// <summary>
        /// Virtual so derived classes can change when the heat-recovery recalculation happens. Here
        /// it is disabled in BEG21 mode.
        /// </summary>
        protected virtual bool CanCalculateWRG()
        {
            return !(this.building.ResultsGEG20.bIsForBEG21);
        }

        /// <summary>
        /// Adds one measure per ground-probe or groundwater cold generator in calculationBuilding.
        /// The regenerative cold output serves as both the share basis and the BEG renewable
        /// amount; other cold generator types are ignored.
        /// </summary>
        private void CollectDataRegenerativeCooling()
        {
            //Regenerative Kälte
            foreach (P7Cooling.P7ColdGenerationUnit u in this.calculationBuilding.UnitCooling.Values)
            {
                foreach (P7Cooling.P7ColdGeneratorComponent g in u.Generators)
                {
                    if (g is P7Cooling.P7ColdGeneratorComponentGroundProbes)
                    {
                        Supplement2MeasureRegCooling m = new Supplement2MeasureRegCooling(this.supplement2Input.bIsExistingPublicBuilding);
                        m.fQ_outg_regK = (g as P7Cooling.P7ColdGeneratorComponentGroundProbes).QC_reg_GS.fValue;
                        m.fQ_outg_renewable_BEG = m.fQ_outg_regK;
                        this.supplement2Result.Measures.Add(m);
                    }
                    else if (g is P7Cooling.P7ColdGeneratorComponentGroundWater)
                    {
                        Supplement2MeasureRegCooling m = new Supplement2MeasureRegCooling(this.supplement2Input.bIsExistingPublicBuilding);
                        m.fQ_outg_regK = (g as P7Cooling.P7ColdGeneratorComponentGroundWater).QC_reg_GW.fValue;
                        m.fQ_outg_renewable_BEG = m.fQ_outg_regK;
                        this.supplement2Result.Measures.Add(m);

                    }
                }
            }
        }

        /// <summary>
        /// Outside BEG21 there is at most one measure, and only when the building produces
        /// electricity: residential buildings above a power threshold get a flat-rate measure, and
        /// all others credit the PV energy used. In BEG21 it credits, month by month, the smaller
        /// of production and the produced electricity consumed by the building services.
        /// </summary>
        private void CollectDataElectricity()
        {
            //EnEV (AnhangXIII, 4) sind nur die PV-Anlagen des Grundstückes zu berücksichtigen
            //EnEV (AnhangXIII, 1) gibt aber auch die Heizung an (KSE ist gewählt)
            if (!this.building.ResultsGEG20.bIsForBEG21) //SOLRETEC-698 
            {
                // No measure at all when annual produced energy is zero or negative.
                if (this.building.UnitRenewable.ResultsEnergy.Q_f_prod.fValue > 0)
                {

                    if (this.bIsResidential)
                    {
                        // The threshold is fA_N × 0.03 / sn_G. For example, fA_N 300 and sn_G 2
                        // give 4.5, so fP_total 5 takes the flat-rate branch. The flat-rate
                        // measure carries only fP_Total, which CalculateElectricity uses to
                        // recognise it.
                        if (this.building.ResultsGEG20.Residential.PVResults.fP_total > (this.building.ResultsGEG20.Residential.fA_N * 0.03f) / this.building.BuildingGeometry.sn_G)
                        {
                            Supplement2MeasureElectricity m = new Supplement2MeasureElectricity();
                            m.fP_Total = this.building.ResultsGEG20.Residential.PVResults.fP_total;
                            this.supplement2Result.Measures.Add(m);
                        }
                        else
                        {
                            Supplement2MeasureElectricity m = new Supplement2MeasureElectricity();
                            // Below the threshold, the used PV energy from the final energy
                            // balance is credited instead.
                            m.fQ_outg_PV = this.building.FinalEnergyHs.TotalFinalEnergy.Q_f_prod_used.Q_f_prod_PV.fValue;
                            this.supplement2Result.Measures.Add(m);
                        }
                    }
                    else
                    {
                        // Non-residential buildings never use the power threshold and always
                        // credit the used PV energy.
                        Supplement2MeasureElectricity m = new Supplement2MeasureElectricity();
                        m.fQ_outg_PV = this.building.FinalEnergyHs.TotalFinalEnergy.Q_f_prod_used.Q_f_prod_PV.fValue;
                        this.supplement2Result.Measures.Add(m);
                    }
                }
            }
            else
            {
                //Mittlerweile muss die ganze Energie Berücksichtigt werden, Einschränkungen wurden entfernt
                Supplement2MeasureElectricity m = new Supplement2MeasureElectricity();

                //PVverfügbar ist die am Grundstück erzeugte Energie 
                //PVanrechenbar ist die PV, die von der Haustechnik genutzt wird.
                //Min davon wird als Anrechenbare PV verwendet (~ direkt erzeugter Strom)

                foreach (P1FinalEnergyValues f in this.building.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    // Only produced (on-site) sources count, and of those only sources whose
                    // category is electrical; sources not found are skipped.
                    if (f.enTypeOfEnergySource == DIN18599Enumerations.P1Enums.TypeOfEnergySource.Produced)
                    {
                        P1EnergySource pEnergySource = this.building.GetEnergySource(f.strEnergySourceID);
                        if (!(pEnergySource == null))
                        {
                            if (pEnergySource.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                            {
                                // The seven use terms of every matching source are accumulated.
                                // The loop below reads the sum month by month, so these are
                                // monthly series.
                                m.PVAnrechenbar += f.Q_f.Q_w;
                                m.PVAnrechenbar += f.Q_f.Q_h;
                                m.PVAnrechenbar += f.Q_f.Q_h_r;
                                m.PVAnrechenbar += f.Q_f.Q_rv;
                                m.PVAnrechenbar += f.Q_f.Q_h_ac;
                                m.PVAnrechenbar += f.Q_f.Q_c;
                                m.PVAnrechenbar += f.Q_f.Q_c_ac;
                            }
                        }
                    }
                }

                //PV-Produktion
                m.PVVerfuegbar = this.building.UnitRenewable.ResultsEnergy.Q_f_prod;

                //Angerechnet wird der geringere Wert
                for (int i = 0; i < 12; i++)
                {
                    // Monthly minimum: production 400 and use 250 credits 250, while production
                    // 100 and use 180 credits 100. A surplus in one month cannot offset a
                    // shortfall in another.
                    if (m.PVVerfuegbar[i] > m.PVAnrechenbar[i])
                    {
                        m.PVAngerechnet[i] = m.PVAnrechenbar[i];
                    }
                    else
                    {
                        m.PVAngerechnet[i] = m.PVVerfuegbar[i];
                    }
                }

                // The annual credited amount is taken from fValue after AddUp has been called on
                // the monthly series.
                m.PVAngerechnet.AddUp();
                m.fQ_outg_PV = m.PVAngerechnet.fValue;
                this.supplement2Result.Measures.Add(m);

                
            }
        }

        /// <summary>
        /// Adds an envelope measure only when the input confirms the over-fulfilment requirements.
        /// Residential buildings store actual and reference H_T, and non-residential buildings the
        /// mean U-value groups. Existing public buildings additionally store actual and maximum
        /// primary energy.
        /// </summary>
        private void CollectDataEnEV(DIN18599Building pBuilding)
        {
            if (this.supplement2Input.bBuildingFulfillsRequirementsForEnEVOverfulfillment)
            {
                Supplement2MeasureEnEV m = new Supplement2MeasureEnEV(this.supplement2Input.bIsExistingPublicBuilding, this.supplement2Input.bIsNewPublicBuilding);
                //Transmissionverluste
                if (this.bIsResidential)
                {
                    m.fHT_Ist = this.building.ResultsGEG20.Residential.fH_T_exist;
                    m.fHT_Ref = this.building.ResultsGEG20.Residential.fH_T_Ref_KfW;
                }
                else
                {
                    m.MeanUValueLowTemperature = this.building.ResultsGEG20.NonResidential.MeanUValueLowTemperature;
                    m.MeanUValueNormalTemperature = this.building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature;
                    //Folgende auf null setzen, da Supplement2 Nachweis unter 4m Raumhöhe ausgelegt ist
                    m.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating = null;
                }

                //Bestandsgebäude QP jeder Zone
                if (this.supplement2Input.bIsExistingPublicBuilding)
                {
                    // These primary energy values are used by CalculateEnEV only in its
                    // existing-public-building branch.
                    if (this.bIsResidential)
                    {
                        m.fQP_Ist = this.building.ResultsGEG20.Residential.fQ_p_exist;
                        m.fQP_Ref = this.building.ResultsGEG20.Residential.fQ_p_max_NewBuildings;
                    }
                    else
                    {
                        m.fQP_Ist = this.building.ResultsGEG20.NonResidential.fQ_p_exist;
                        m.fQP_Ref = this.building.ResultsGEG20.NonResidential.fQ_p_max_NewBuildings;
                    }
                }

                this.supplement2Result.Measures.Add(m);
            }
        }

        /// <summary>
        /// Empty virtual step. Derived classes can add fuel cell measures here; in this class no
        /// measure is produced.
        /// </summary>
        protected virtual void CollectDataFuelCell()
        {


        }

        /// <summary>
        /// Skipped in BEG21. When heat recovery exists, it stores the output summed from the
        /// original building (with heat recovery). The measure is kept only if that is smaller than
        /// fQ_outg, the total from the clone without heat recovery; the difference is the saving
        /// that CalculateHeatRecovery credits.
        /// </summary>
        protected virtual void CollectDataHeatRecovery()
        {   //KfW darf keine Wärmerückgewinnung enthalten
            if (this.building.ResultsGEG20.bIsForBEG21) { return; }

            if (this.HasHeatRecovery())
            {
                Supplement2MeasureHeatRecovery m = new Supplement2MeasureHeatRecovery(this.supplement2Input.bIsExistingPublicBuilding);
                //Und nun berechnen
                //Vorgehen
                //Hole bisher erzeugte Wärmemenge
                //Hole erzeugte Wärmemenge mit VENT-WRG
                //Speichere Wärmemenge mit WRG
                //Rechne anschließend die eingesparte Wärme nach EnEV III,19 um
                m.fQ_outg_mitWRG = this.GetHeatOutputWithHeatRecovery(this.building);
                // For example, 17000 with heat recovery against fQ_outg 20000 keeps the measure.
                // Equal values, as after a failed clone, drop it.
                if (m.fQ_outg_mitWRG < this.supplement2Result.fQ_outg)
                {
                    this.supplement2Result.Measures.Add(m);
                }
            }
        }

        /// <summary>
        /// Runs only when the input confirms the heat pump requirements. Each electric, sorption or
        /// ventilation heat pump in heating units gets a measure with its heating plus DHW output,
        /// while DHW units contribute only DHW output. Output from backups or remaining demand not
        /// covered by the pump is subtracted, and in BEG21 a separate renewable amount is set.
        /// </summary>
        private void CollectDataHeatPumps()
        {
            //EnEV (AnhangXIII, 2)
            //Wärmepumpen
            if (this.supplement2Input.bHeatPumpFulfillsRequirements)
            {
                foreach (P5HeatGenerationUnit u in this.building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        if (g is P58HeatGeneratorHeatPumpComponent)
                        {
                            P58HeatGeneratorHeatPumpComponent gHp = (P58HeatGeneratorHeatPumpComponent)g;
                            Supplement2MeasureHeatPump m = new Supplement2MeasureHeatPump(this.supplement2Input.bIsExistingPublicBuilding);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            // Example: heating 8000 plus DHW 2000 gives 10000; a non-integrated
                            // heating backup of 500 leaves 9500.
                            m.fQ_outg_WP = g.fQ_outg_h_g.fValue + g.fQ_outg_w_g.fValue;

                            // A backup that is part of the unit stays included; only a separate
                            // backup's output is removed.
                            if (!gHp.bIntegratedBackupSystemHeating)
                            {
                                m.fQ_outg_WP -= gHp.fQ_h_outg_bu.fValue;
                            }
                            if (!gHp.bIntegratedBackupSystemDHW)
                            {
                                m.fQ_outg_WP -= gHp.fQ_w_outg_bu.fValue;
                            }

                            if (this.building.ResultsGEG20.bIsForBEG21)
                            { //SOLRETEC-698
                                // In BEG21 the renewable part is the sum of the heating and DHW
                                // fQ_*_in values, not the output.
                                m.fQ_outg_renewable_BEG = gHp.fQ_h_in.fValue + gHp.fQ_w_in.fValue;
                            }


                            this.supplement2Result.Measures.Add(m);
                        }
                        else if (g is P58HeatGeneratorSorptionHeatPumpComponent)
                        {
                            // Sorption heat pumps keep their full output; only the BEG21 renewable
                            // amount is derived.
                            P58HeatGeneratorSorptionHeatPumpComponent gHp = (P58HeatGeneratorSorptionHeatPumpComponent)g;
                            Supplement2MeasureHeatPump m = new Supplement2MeasureHeatPump(this.supplement2Input.bIsExistingPublicBuilding);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            m.fQ_outg_WP = g.fQ_outg_h_g.fValue + g.fQ_outg_w_g.fValue;

                            if (this.building.ResultsGEG20.bIsForBEG21)
                            { //SOLRETEC-698
                                // Output minus Qh_f and Qh_aux, floored at zero for each use. For
                                // example, 6000 − 4000 − 300 = 1700, while a negative difference
                                // contributes 0.
                                m.fQ_outg_renewable_BEG = Math.Max(0, gHp.fQ_outg_h_g.fValue - gHp.Qh_f.fValue - gHp.Qh_aux.fValue);
                                m.fQ_outg_renewable_BEG += Math.Max(0, gHp.fQ_outg_w_g.fValue - gHp.Qw_f.fValue - gHp.Qw_aux.fValue);
                            }


                            this.supplement2Result.Measures.Add(m);
                        }
                        else if (g is P6HeatGeneratorHeatPumpComponent)
                        {
                            // For this heat pump type, the remaining heating and DHW output is
                            // subtracted only when reheating is not electric.
                            P6HeatGeneratorHeatPumpComponent gHp = (P6HeatGeneratorHeatPumpComponent)g;
                            Supplement2MeasureHeatPump m = new Supplement2MeasureHeatPump(this.supplement2Input.bIsExistingPublicBuilding);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            m.fQ_outg_WP = g.fQ_outg_h_g.fValue + g.fQ_outg_w_g.fValue;

                            if (!gHp.bReheatingElectric)
                            {
                                m.fQ_outg_WP -= gHp.fQ_h_outg_remaining.fValue;
                                m.fQ_outg_WP -= gHp.fQ_w_outg_remaining.fValue;
                            }

                            if (this.building.ResultsGEG20.bIsForBEG21)
                            { //SOLRETEC-698
                                // The heating term also deducts the generator's fQ_x_aux; the DHW
                                // term does not.
                                m.fQ_outg_renewable_BEG = Math.Max(0, gHp.fQ_outg_h_g.fValue - gHp.fQ_h_outg_remaining.fValue - gHp.fQ_rv_h_f_WP.fValue - gHp.ResultsEnergy.fQ_x_aux.fValue);
                                m.fQ_outg_renewable_BEG += Math.Max(0, gHp.fQ_outg_w_g.fValue - gHp.fQ_w_outg_remaining.fValue - gHp.fQ_rv_w_f_WP.fValue);
                            }

                            this.supplement2Result.Measures.Add(m);
                        }
                    }
                }
                // DHW units count only the DHW output fQ_outg_w_g, with the same backup and
                // remaining-output rules as above.
                foreach (P8DHWGenerationUnit u in this.building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        if (g is P58HeatGeneratorHeatPumpComponent)
                        {
                            if (g is P58HeatGeneratorHeatPumpComponent)
                            {
                                P58HeatGeneratorHeatPumpComponent gHp = (P58HeatGeneratorHeatPumpComponent)g;
                                Supplement2MeasureHeatPump m = new Supplement2MeasureHeatPump(this.supplement2Input.bIsExistingPublicBuilding);
                                m.strGeneratorID = g.strObjectID;
                                m.strGeneratorName = g.strName;
                                m.fQ_outg_WP = g.fQ_outg_w_g.fValue;
                                if (!gHp.bIntegratedBackupSystemDHW)
                                {
                                    m.fQ_outg_WP -= gHp.fQ_w_outg_bu.fValue;
                                }

                                if (this.building.ResultsGEG20.bIsForBEG21)
                                { //SOLRETEC-698
                                    // The BEG21 renewable amount here is fQ_w_in alone.
                                    m.fQ_outg_renewable_BEG = gHp.fQ_w_in.fValue;
                                }

                                this.supplement2Result.Measures.Add(m);
                            }
                        }
                        else if (g is P58HeatGeneratorSorptionHeatPumpComponent)
                        {
                            P58HeatGeneratorSorptionHeatPumpComponent gHp = (P58HeatGeneratorSorptionHeatPumpComponent)g;
                            Supplement2MeasureHeatPump m = new Supplement2MeasureHeatPump(this.supplement2Input.bIsExistingPublicBuilding);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            m.fQ_outg_WP = g.fQ_outg_w_g.fValue;

                            if (this.building.ResultsGEG20.bIsForBEG21)
                            { //SOLRETEC-698
                                m.fQ_outg_renewable_BEG = Math.Max(0, gHp.fQ_outg_w_g.fValue - gHp.Qw_f.fValue - gHp.Qw_aux.fValue);
                            }


                            this.supplement2Result.Measures.Add(m);
                        }
                        else if (g is P6HeatGeneratorHeatPumpComponent)
                        {
                            P6HeatGeneratorHeatPumpComponent gHp = (P6HeatGeneratorHeatPumpComponent)g;
                            Supplement2MeasureHeatPump m = new Supplement2MeasureHeatPump(this.supplement2Input.bIsExistingPublicBuilding);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            m.fQ_outg_WP = g.fQ_outg_w_g.fValue;

                            if (!gHp.bReheatingElectric)
                            {
                                m.fQ_outg_WP -= gHp.fQ_w_outg_remaining.fValue;
                            }


                            if (this.building.ResultsGEG20.bIsForBEG21)
                            { //SOLRETEC-698
                                m.fQ_outg_renewable_BEG = Math.Max(0, gHp.fQ_outg_w_g.fValue - gHp.fQ_w_outg_remaining.fValue - gHp.fQ_rv_w_f_WP.fValue);
                            }

                            this.supplement2Result.Measures.Add(m);
                        }
                    }
                }


            }
        }

        /// <summary>
        /// Runs only when the boiler is confirmed as best available technology. The energy source
        /// category of each boiler or manually fed biomass generator decides which output field is
        /// filled: solid biomass, bio-oil (including fuels with a bio share) or gas/biogas. Oil and
        /// gas count only for condensing boilers. Boilers matching none of the cases are skipped
        /// via continue.
        /// </summary>
        private void CollectDataBiomassBoilers()
        {
            //EnEV (AnhangXIII, 5)
            //Heizkessel mit Biomasse

            if (this.supplement2Input.bBoilerIsBestAvailableTech)
            {
                foreach (P5HeatGenerationUnit u in this.building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        if (g is P58HeatGeneratorBoilerComponent)
                        {
                            P58HeatGeneratorBoiler gb = this.building.GetHeatGeneratorBoiler(g.strGeneratorID);

                            Supplement2MeasureBiomassBoiler m = new Supplement2MeasureBiomassBoiler(this.supplement2Input.bIsExistingPublicBuilding);

                            // The source is expected to resolve, since its category is read
                            // directly.
                            P1EnergySource enSou = this.building.GetEnergySource(g.strEnergySource);

                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            // Weighted zeta of the cold generators fed through this unit's chiller
                            // circuits; see GetZetaAV.
                            m.fZeta_AV = this.GetZetaAV(g, u);
                            // Solid biomass counts the full output with no condensing requirement
                            // and no fa_Bio weighting.
                            if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass)
                            {
                                m.fQ_outg_Bio_fest = g.fQ_outg_g.fValue;
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerLiquid)
                            {
                                // In BEG21 a bio-oil boiler still gets a measure, but its oil
                                // output field is left as constructed.
                                if (!this.building.ResultsGEG20.bIsForBEG21)
                                {
                                    m.fQ_outg_Bio_Oel = g.fQ_outg_g.fValue;
                                    m.fa_Bio = enSou.fa_bio;
                                }
                                else
                                {
                                    //SOLRETEC-698
                                    //nicht mehr erfüllt
                                }
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Fuel && enSou.fa_bio > 0 && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerLiquid)
                            {
                                if (!this.building.ResultsGEG20.bIsForBEG21)
                                {
                                    m.fQ_outg_Bio_Oel = g.fQ_outg_g.fValue;
                                    m.fa_Bio = enSou.fa_bio;
                                }
                                else
                                {
                                    //SOLRETEC-698
                                    //nicht mehr erfüllt
                                }
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerGas)
                            {
                                // fa_bio defaults to 1, so the whole output is counted. A fraction
                                // strictly between 0 and 1 is used only when a biogenic component
                                // source ID is set: 0.3 with an ID set gives 0.3, while 1.0 or no
                                // ID leaves 1.
                                float fa_bio = 1;
                                if (enSou.strIDofEnergySourceforBiogenicComponent != null && enSou.strIDofEnergySourceforBiogenicComponent != null && enSou.fa_bio > 0 && enSou.fa_bio < 1)
                                {
                                    fa_bio = enSou.fa_bio;
                                }

                                // BEG21 multiplies the output by fa_bio here, while the other path
                                // stores the full output. CalculateBiomassBoiler multiplies by
                                // fa_Bio in both cases.
                                if (this.building.ResultsGEG20.bIsForBEG21)
                                {//SOLRETEC-698
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue * fa_bio;
                                    m.fa_Bio = fa_bio;
                                }
                                else
                                {
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue;
                                    m.fa_Bio = fa_bio;
                                }

                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas && enSou.fa_bio > 0 && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerGas)
                            {

                                // Biogas requires fa_bio above 0, and BEG21 again stores the
                                // scaled output.
                                if (!this.building.ResultsGEG20.bIsForBEG21)
                                {
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue;
                                    m.fa_Bio = enSou.fa_bio;
                                }
                                else
                                { //SOLRETEC-698
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue * enSou.fa_bio;
                                    m.fa_Bio = enSou.fa_bio;
                                }

                            }
                            else
                            {
                                // No qualifying fuel and boiler combination, so no measure is
                                // added for this generator.
                                continue;
                            }
                            this.supplement2Result.Measures.Add(m);
                        }
                        else if (g is P5HeatGeneratorBiomassManuallyComponent)
                        {
                            //Muss wohl separat behandelt werden, da Eigenschaften anders gelagert sind

                            Supplement2MeasureBiomassBoiler m = new Supplement2MeasureBiomassBoiler(this.supplement2Input.bIsExistingPublicBuilding);
                            // Manually fed generators skip the condensing checks and the zeta
                            // factor. Unlike boilers there is no continue, so sources of other
                            // categories still add a measure with only ID and name set.
                            P1EnergySource enSou = this.building.GetEnergySource(g.strEnergySource);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;


                            if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass)
                            {
                                m.fQ_outg_Bio_fest = g.fQ_outg_g.fValue;

                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil)
                            {
                                if (!this.building.ResultsGEG20.bIsForBEG21)
                                {
                                    m.fQ_outg_Bio_Oel = g.fQ_outg_g.fValue;
                                    m.fa_Bio = enSou.fa_bio;
                                }
                                else
                                {
                                    //SOLRETEC-698
                                    //nicht mehr erfüllt
                                }
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas)
                            {
                                float fa_bio = 1;
                                if (enSou.strIDofEnergySourceforBiogenicComponent != null && enSou.strIDofEnergySourceforBiogenicComponent != null && enSou.fa_bio > 0 && enSou.fa_bio < 1)
                                {
                                    fa_bio = enSou.fa_bio;
                                }

                                if (this.building.ResultsGEG20.bIsForBEG21)
                                {//SOLRETEC-698
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue * fa_bio;
                                    m.fa_Bio = fa_bio;
                                }
                                else
                                {
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue;
                                    m.fa_Bio = fa_bio;
                                }
                            }


                            this.supplement2Result.Measures.Add(m);
                        }
                    }
                }
                // Same structure for DHW units, without the zeta factor. Here bio-oil uses fa_Bio
                // 1, gas counts the full output with fa_Bio 1 in both modes, and the BEG21 biogas
                // branch scales the output without setting fa_Bio.
                foreach (P8DHWGenerationUnit u in this.building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        if (g is P58HeatGeneratorBoilerComponent)
                        {
                            P58HeatGeneratorBoiler gb = this.building.GetHeatGeneratorBoiler(g.strGeneratorID);

                            Supplement2MeasureBiomassBoiler m = new Supplement2MeasureBiomassBoiler(this.supplement2Input.bIsExistingPublicBuilding);

                            P1EnergySource enSou = this.building.GetEnergySource(g.strEnergySource);

                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;


                            if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass)
                            {
                                m.fQ_outg_Bio_fest = g.fQ_outg_g.fValue;
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerLiquid)
                            {
                                if (!this.building.ResultsGEG20.bIsForBEG21)
                                {
                                    m.fQ_outg_Bio_Oel = g.fQ_outg_g.fValue;
                                    m.fa_Bio = 1;
                                }
                                else
                                {
                                    //SOLRETEC-698
                                    //nicht erfüllt
                                }
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Fuel && enSou.fa_bio > 0 && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerLiquid)
                            {
                                if (!this.building.ResultsGEG20.bIsForBEG21)
                                {
                                    m.fQ_outg_Bio_Oel = g.fQ_outg_g.fValue;
                                    m.fa_Bio = enSou.fa_bio;
                                }
                                else
                                { //SOLRETEC-698
                                 //nicht mehr erfüllt
                                }
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerGas)
                            {
                                // Gas in DHW boilers ignores any biogenic fraction of the source.
                                m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue;
                                m.fa_Bio = 1;
                            }
                            else if (enSou.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas && enSou.fa_bio > 0 && (g as P58HeatGeneratorBoilerComponent).bCondensingBoilerGas)
                            {
                                if (!this.building.ResultsGEG20.bIsForBEG21)
                                {
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue;
                                    m.fa_Bio = enSou.fa_bio;
                                }
                                else
                                {//SOLRETEC-698
                                    m.fQ_outg_Bio_gas = g.fQ_outg_g.fValue * enSou.fa_bio;
                                }
                            }
                            else
                            {
                                continue;
                            }
                            this.supplement2Result.Measures.Add(m);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs only for high-efficiency CHP. Gas- or biogas-fired CHP in heating units can get a
        /// measure that splits its annual heat into the part driving absorption cooling (weighted
        /// by zeta) and the rest, both scaled by the bio fraction; DHW units get the CHP heat
        /// without the split. Must run before CollectDataKWKOther, which skips heating-unit
        /// generators that already have such a measure.
        /// </summary>
        private void CollectDataKWKBiogas()
        {
            //EnEV (AnhangXIII, 6)
            //Kraft-Wärme Kopplung (Biogas)
            //Anteil reduzieren wenn vorhanden

            if (this.supplement2Input.bCoGenIsHighEfficient)
            {
                // Shared across iterations; each branch sets it before use.
                float fa_bio = 0;
                P1EnergySource pFuel = null;

                foreach (P5HeatGenerationUnit u in this.building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        if (g is P9CombinedHeatPowerGeneration)
                        {
                            // Looked up only for CHP generators in heating units, and expected to
                            // resolve.
                            pFuel = this.building.GetEnergySource(g.strEnergySource);
                            if (this.building.ResultsGEG20.bIsForBEG21)
                            {
                                // BEG21: gas counts as 1 unless a biogenic fraction with an ID is
                                // set. Biogas counts only with such a fraction and otherwise stays
                                // 0 and gets no measure. Other fuels stay 0.
                                fa_bio = 0;
                                if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas)
                                {
                                    fa_bio = 1;
                                    if (pFuel.strIDofEnergySourceforBiogenicComponent != null && pFuel.strIDofEnergySourceforBiogenicComponent != null && pFuel.fa_bio > 0 && pFuel.fa_bio < 1)
                                    {
                                        fa_bio = pFuel.fa_bio;
                                    }
                                }
                                if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas && pFuel.strIDofEnergySourceforBiogenicComponent != null
                                && pFuel.strIDofEnergySourceforBiogenicComponent != null && pFuel.fa_bio > 0 && pFuel.fa_bio < 1)
                                {
                                    fa_bio = pFuel.fa_bio;
                                }
                                if (fa_bio > 0)
                                {


                                    P9CombinedHeatPowerGeneration gKwk = (g as P9CombinedHeatPowerGeneration);
                                    Supplement2MeasureCoGenBiogas m = new Supplement2MeasureCoGenBiogas(this.supplement2Input.bIsExistingPublicBuilding);
                                    m.strGeneratorID = g.strObjectID;
                                    m.strGeneratorName = g.strName;

                                    m.fZeta_AV = this.GetZetaAV(g, u);
                                    // Ratio of the unit's annual fQ_h_r output to its annual
                                    // total; the code uses it as the absorption-cooling share.
                                    m.fRatioAbsorptionCooling = u.ResultsEnergy.Annual.fQ_h_r.outg / u.ResultsEnergy.Annual.fValue;

                                    // Example: CHP heat 10000, ratio 0.2, zeta 0.7 and fa_bio 1
                                    // give a cooling part of 10000 × 0.2 × 0.7 = 1400 and a
                                    // heating part of 10000 × 0.8 = 8000.
                                    m.fQ_c_outg_Bio_gas = gKwk.fQ_h_outg_CHP_a * m.fRatioAbsorptionCooling * m.fZeta_AV * fa_bio;
                                    m.fQ_outg_CHP = gKwk.fQ_h_outg_CHP_a * (1 - m.fRatioAbsorptionCooling) * fa_bio;
                                    m.fa_Bio = fa_bio;
                                    this.supplement2Result.Measures.Add(m);
                                }
                            }
                            else
                            {
                                //Hierzu gehören dann wohl auch gemischte Brennstoffe
                                float fa_bioCHP = 0;
                                // Outside BEG21, gas counts fully and biogas uses its fa_bio
                                // capped at 1. The measure needs a fraction above 0.01, so other
                                // fuels are left to CollectDataKWKOther.
                                if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas)
                                {
                                    fa_bioCHP = 1;
                                }
                                if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas
                                    && pFuel.fa_bio > 0)
                                {
                                    fa_bioCHP = pFuel.fa_bio;
                                    if (fa_bioCHP > 1) { fa_bioCHP = 1; }
                                }
                                if (fa_bioCHP > 0.01)
                                {
                                    P9CombinedHeatPowerGeneration gKwk = (g as P9CombinedHeatPowerGeneration);
                                    Supplement2MeasureCoGenBiogas m = new Supplement2MeasureCoGenBiogas(this.supplement2Input.bIsExistingPublicBuilding);
                                    m.strGeneratorID = g.strObjectID;
                                    m.strGeneratorName = g.strName;


                                    m.fZeta_AV = this.GetZetaAV(g, u);
                                    m.fRatioAbsorptionCooling = u.ResultsEnergy.Annual.fQ_h_r.outg / u.ResultsEnergy.Annual.fValue;

                                    m.fQ_c_outg_Bio_gas = gKwk.fQ_h_outg_CHP_a * m.fRatioAbsorptionCooling * m.fZeta_AV * fa_bioCHP;
                                    m.fQ_outg_CHP = gKwk.fQ_h_outg_CHP_a * (1 - m.fRatioAbsorptionCooling) * fa_bioCHP;
                                    m.fa_Bio = fa_bioCHP;
                                    this.supplement2Result.Measures.Add(m);
                                }
                            }
                        }
                    }
                }

                foreach (P8DHWGenerationUnit u in this.building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        // In DHW units the source is looked up for every generator before the CHP
                        // type check, so each generator's source must resolve.
                        pFuel = this.building.GetEnergySource(g.strEnergySource);
                        if (this.building.ResultsGEG20.bIsForBEG21)
                        {
                            if (g is P9CombinedHeatPowerGeneration)
                            {
                                if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas || pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas)
                                {
                                    P9CombinedHeatPowerGeneration gKwk = (g as P9CombinedHeatPowerGeneration);
                                    Supplement2MeasureCoGenBiogas m = new Supplement2MeasureCoGenBiogas(this.supplement2Input.bIsExistingPublicBuilding);
                                    m.strGeneratorID = g.strObjectID;
                                    m.strGeneratorName = g.strName;

                                    fa_bio = 1;
                                    if (pFuel.strIDofEnergySourceforBiogenicComponent != null && pFuel.strIDofEnergySourceforBiogenicComponent != null && pFuel.fa_bio > 0 && pFuel.fa_bio < 1)
                                    {
                                        fa_bio = pFuel.fa_bio;
                                    }


                                    // DHW CHP heat is not split for cooling; only the bio fraction
                                    // scales it.
                                    m.fQ_outg_CHP = gKwk.fQ_h_outg_CHP_a * fa_bio;
                                    m.fa_Bio = fa_bio;
                                    this.supplement2Result.Measures.Add(m);
                                    continue;
                                }

                            }
                        }
                        else
                        {
                            if (g is P9CombinedHeatPowerGeneration)
                            {
                                // Outside BEG21 the DHW loop accepts gas-fired CHP only and sets
                                // no fa_Bio.
                                if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas)
                                {
                                    P9CombinedHeatPowerGeneration gKwk = (g as P9CombinedHeatPowerGeneration);
                                    Supplement2MeasureCoGenBiogas m = new Supplement2MeasureCoGenBiogas(this.supplement2Input.bIsExistingPublicBuilding);
                                    m.strGeneratorID = g.strObjectID;
                                    m.strGeneratorName = g.strName;
                                    m.fQ_outg_CHP = gKwk.fQ_h_outg_CHP_a;
                                    this.supplement2Result.Measures.Add(m);
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Linear scan of the measures collected so far; returns true if a biogas CHP measure
        /// exists for the generator ID. The answer depends on call order, since only earlier
        /// collectors' measures are visible.
        /// </summary>
        protected bool HasCoGenBiogasMeasure(string strGeneratorID)
        {
            foreach (Supplement2Measure m in this.supplement2Result.Measures)
            {
                if (m is Supplement2MeasureCoGenBiogas && m.strGeneratorID == strGeneratorID) { return true; }
            }
            return false;
        }

        /// <summary>
        /// Runs for high-efficiency CHP and handles the CHP units the biogas collector did not
        /// take; gas-fired units are always skipped. Heating output is weighted by ratio × zeta for
        /// the absorption-cooling part, with the rest at full value, and the fuel category picks
        /// the gas, oil or solid field. In BEG21, fuel and biogas need a bio fraction of at least
        /// 0.01 and are scaled by it.
        /// </summary>
        protected internal virtual void CollectDataKWKOther()
        {
            //Andere KWK-Anlagen
            //EnEV (AnhangXIII, 7)

            if (this.supplement2Input.bCoGenIsHighEfficient)
            {
                P1EnergySource pFuel = null;
                float fa_bio = 0;

                foreach (P5HeatGenerationUnit u in this.building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        // Relies on CollectDataKWKBiogas having run first. The DHW loop below has
                        // no such check.
                        if (this.HasCoGenBiogasMeasure(g.strObjectID)) { continue; }

                        if (!(g is P9CombinedHeatPowerGeneration)) { continue; }
                        pFuel = this.building.GetEnergySource(g.strEnergySource);
                        if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas) { continue; }

                        fa_bio = 0;
                        // Only a fraction strictly between 0 and 1 is kept. A source fa_bio of 0
                        // or 1 leaves fa_bio at 0, which makes the BEG21 fuel and biogas branches
                        // skip the generator.
                        if (pFuel.fa_bio > 0 && pFuel.fa_bio < 1) { fa_bio = pFuel.fa_bio; }

                        P9CombinedHeatPowerGeneration gKwk = (g as P9CombinedHeatPowerGeneration);
                        // The second constructor argument flags steam-process CHP.
                        Supplement2MeasureCoGenOther m = new Supplement2MeasureCoGenOther(this.supplement2Input.bIsExistingPublicBuilding, gKwk.enumCHPType == DIN18599Enumerations.P5Enums.CHPType.SteamProcess);
                        m.strGeneratorID = g.strObjectID;
                        m.strGeneratorName = g.strName;
                        m.IsForHeating = true;
                        m.fZeta_AV = this.GetZetaAV(g, u);
                        // The ratio is set only when the unit's annual output exceeds 0.0001,
                        // which keeps the division away from zero.
                        if (u.ResultsEnergy.Annual.fValue > 0.0001f)
                        {
                            m.fRatioAbsorptionCooling = u.ResultsEnergy.Annual.fQ_h_r.outg / u.ResultsEnergy.Annual.fValue;
                        }

                        if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass)
                        {
                            // Factor ratio × zeta + (1 − ratio): ratio 0.2 and zeta 0.7 give 0.14
                            // + 0.8 = 0.94, so 10000 of CHP heat counts as 9400.
                            m.fQ_outg_SolidKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil)
                        {
                            if (!this.building.ResultsGEG20.bIsForBEG21) //SOLRETEC-698
                            {
                                m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
                            }
                            else
                            {
                                //SOLRETEC-698
                                //Nicht mehr erfüllt
                            }
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Oil)
                        {
                            m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Fuel)
                        {
                            if (this.building.ResultsGEG20.bIsForBEG21)
                            {
                                // A fraction below 0.01 skips the measure entirely; otherwise the
                                // output is scaled, e.g. 9400 × 0.3 = 2820.
                                if (fa_bio < 0.01) { continue; }
                                fa_bio = pFuel.fa_bio;
                                m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling)) * fa_bio;
                            }
                            else
                                m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas)
                        {
                            if (this.building.ResultsGEG20.bIsForBEG21)
                            {
                                if (fa_bio < 0.01) { continue; }
                                fa_bio = pFuel.fa_bio;
                                m.fQ_outg_GasKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling)) * fa_bio;
                            }
                            else
                                m.fQ_outg_GasKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.SolidFossilFuel)
                        {
                            m.fQ_outg_SolidKWK = gKwk.fQ_h_outg_CHP_a * (m.fRatioAbsorptionCooling * m.fZeta_AV + (1 - m.fRatioAbsorptionCooling));
                        }
                        // Categories not matched above, and bio-oil in BEG21, still add a measure
                        // with only IDs and flags set.
                        this.supplement2Result.Measures.Add(m);
                    }
                }

                foreach (P8DHWGenerationUnit u in this.building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        // DHW CHP counts the full CHP heat with no cooling split or zeta. Here
                        // fa_Bio is copied from the source for every measure.
                        if (!(g is P9CombinedHeatPowerGeneration)) { continue; }
                        pFuel = this.building.GetEnergySource(g.strEnergySource);
                        if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas) { continue; }

                        fa_bio = 0;
                        if (pFuel.fa_bio > 0 && pFuel.fa_bio < 1) { fa_bio = pFuel.fa_bio; }

                        P9CombinedHeatPowerGeneration gKwk = (g as P9CombinedHeatPowerGeneration);
                        Supplement2MeasureCoGenOther m = new Supplement2MeasureCoGenOther(this.supplement2Input.bIsExistingPublicBuilding, gKwk.enumCHPType == DIN18599Enumerations.P5Enums.CHPType.SteamProcess);
                        m.strGeneratorID = g.strObjectID;
                        m.strGeneratorName = g.strName;
                        m.IsForDHW = true;

                        if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass)
                        {
                            m.fQ_outg_SolidKWK = gKwk.fQ_h_outg_CHP_a;
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil)
                        {
                            if (!this.building.ResultsGEG20.bIsForBEG21) //SOLRETEC-698
                            {
                                m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a;
                            }
                            else
                            {
                                //SOLRETEC-698
                                //Nicht mehr erfüllt
                            }
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Oil)
                        {
                            m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a;
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Fuel)
                        {
                            if (this.building.ResultsGEG20.bIsForBEG21)
                            {
                                if (fa_bio < 0.01) { continue; }
                                fa_bio = pFuel.fa_bio;
                                m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a * fa_bio;
                            }
                            else
                                m.fQ_outg_OilKWK = gKwk.fQ_h_outg_CHP_a;
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas)
                        {
                            if (this.building.ResultsGEG20.bIsForBEG21)
                            {
                                if (fa_bio < 0.01) { continue; }
                                fa_bio = pFuel.fa_bio;
                                m.fQ_outg_GasKWK = gKwk.fQ_h_outg_CHP_a * fa_bio;
                            }
                            else
                                m.fQ_outg_GasKWK = gKwk.fQ_h_outg_CHP_a;
                        }
                        else if (pFuel.enCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.SolidFossilFuel)
                        {
                            m.fQ_outg_SolidKWK = gKwk.fQ_h_outg_CHP_a;
                        }
                        // CalculateCoGenOther subtracts this fraction from the gas output, so
                        // fa_Bio 0.3 counts 70% of fQ_outg_GasKWK.
                        m.fa_Bio = pFuel.fa_bio;
                        this.supplement2Result.Measures.Add(m);
                    }
                }
            }
        }

        /// <summary>
        /// Runs only when bSolarKeymark is set. Each solar generator adds a measure: in heating
        /// units its heating yield is split by the absorption-cooling ratio and zeta, while in DHW
        /// units only the DHW yield counts. Collector areas are summed, and residential buildings
        /// outside BEG21 can additionally get one area-based measure.
        /// </summary>
        private void CollectDataSolar()
        {
            //Solar Keymark
            //EnEV (AnhangXIII, 3)

            if (this.supplement2Input.bSolarKeymark)
            {
                float fGesamtFlaeche = 0;
                foreach (P5HeatGenerationUnit u in this.building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        if (g is P58HeatGeneratorSolarComponent)
                        {
                            Supplement2MeasureSolar m = new Supplement2MeasureSolar();
                            P58HeatGeneratorSolarComponent gSol = (g as P58HeatGeneratorSolarComponent);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            m.fZeta_AV = this.GetZetaAV(g, u);
                            m.fRatioAbsorptionCooling = u.ResultsEnergy.Annual.fQ_h_r.outg / u.ResultsEnergy.Annual.fValue;
                            //Summe auf Gesamt rechnen                    
                            m.fQ_w_sol = gSol.fQ_w_sol.fValue;
                            // Example: heating yield 3000, ratio 0.1 and zeta 0.6 give 2700
                            // heating and 3000 × 0.1 × 0.6 = 180 cooling; the DHW yield counts
                            // unchanged.
                            m.fQ_h_sol = gSol.fQ_h_sol.fValue * (1 - m.fRatioAbsorptionCooling);
                            m.fQ_c_outg_sol = gSol.fQ_h_sol.fValue * m.fRatioAbsorptionCooling * m.fZeta_AV;
                            this.supplement2Result.Measures.Add(m);

                            // Area from heating and DHW units goes into one total.
                            fGesamtFlaeche += gSol.fA_c;
                        }
                    }
                }

                foreach (P8DHWGenerationUnit u in this.building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent g in u.Generators)
                    {
                        if (g is P58HeatGeneratorSolarComponent)
                        {
                            Supplement2MeasureSolar m = new Supplement2MeasureSolar();
                            P58HeatGeneratorSolarComponent gSol = (g as P58HeatGeneratorSolarComponent);
                            m.strGeneratorID = g.strObjectID;
                            m.strGeneratorName = g.strName;
                            m.fQ_w_sol = gSol.fQ_w_sol.fValue;
                            this.supplement2Result.Measures.Add(m);

                            fGesamtFlaeche += gSol.fA_c;
                        }
                    }
                }

                if (this.bIsResidential && !(this.building.ResultsGEG20.bIsForBEG21))
                {
                    if (this.residentialZone != null)
                    {
                        // The factor depends on sn_we: 0.04 × fA_N when it is at most 2, otherwise
                        // 0.03 × fA_N. For example, fA_N 150 with sn_we 1 needs 6, so a total area
                        // of 7 adds the measure.
                        if (this.residentialZone.Geometry.sn_we <= 2)
                        {
                            //Sonderregeln von KfW gelten (aber nur gelten sollten...
                            if (fGesamtFlaeche >= this.resultsGEG20.Residential.fA_N * 0.04f)
                            {
                                // This extra measure is the only solar measure with fA_c_total
                                // above zero, which CalculateSolar uses to tell it apart.
                                Supplement2MeasureSolar m = new Supplement2MeasureSolar();
                                m.fA_c_total = fGesamtFlaeche;
                                m.fA_c_required = this.resultsGEG20.Residential.fA_N * 0.04f;
                                this.supplement2Result.Measures.Add(m);
                            }
                        }
                        else if (fGesamtFlaeche >= this.resultsGEG20.Residential.fA_N * 0.03f)
                        {
                            Supplement2MeasureSolar m = new Supplement2MeasureSolar();
                            m.fA_c_total = fGesamtFlaeche;
                            m.fA_c_required = this.resultsGEG20.Residential.fA_N * 0.03f;
                            this.supplement2Result.Measures.Add(m);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds measures for district-heating generators in heating and DHW units, and for
        /// compression chillers marked as district cooling in calculationBuilding. In BEG21 the
        /// renewable fraction fEG comes from the source's fa_bio; otherwise it comes from the
        /// source's district value or from a global input value. Heating measures need fEG above 0,
        /// while DHW and cooling measures are added regardless.
        /// </summary>
        private void CollectDataDistrictHeatingCooling()
        {
            //EnEV (AnhangXIII, 8)
            //Fernwärme/- Kälte

            foreach (P5HeatGenerationUnit u in this.building.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent g in u.Generators)
                {
                    if (g is P58HeatGeneratorDistrictComponent)
                    {
                        Supplement2MeasureDistrictHeatingCooling m = new Supplement2MeasureDistrictHeatingCooling();
                        m.IsForHeating = true;
                        m.strGeneratorID = g.strObjectID;
                        m.strGeneratorName = g.strName;
                        m.fQ_outg_NFW = g.fQ_outg_g.fValue;

                        if (this.building.ResultsGEG20.bIsForBEG21)
                        {
                            // In BEG21 a missing source gives fEG 0.
                            P1EnergySource pSrc = this.building.GetEnergySource(g.strEnergySource);
                            if (pSrc != null)
                            {
                                m.fEG = pSrc.fa_bio;
                            }
                            else
                            { m.fEG = 0; }

                        }
                        else
                        {
                            // When bUseEnergySourcesEG is set but the source is missing, fEG is
                            // not assigned here.
                            if (this.supplement2Input.bUseEnergySourcesEG)
                            {
                                P1EnergySource pSrc = this.building.GetEnergySource(g.strEnergySource);
                                if (pSrc != null)
                                {
                                    m.fEG = pSrc.fEGforGEGforDistrictHeatingCooling;
                                }
                            }
                            else
                            { m.fEG = this.supplement2Input.fEG_DistrictHeating; }
                        }

                        // Only heating measures are filtered here; CalculateDistrictHeatingCooling
                        // still applies the 0.5 minimum to all of them.
                        if (m.fEG > 0)
                        {
                            this.supplement2Result.Measures.Add(m);
                        }
                    }
                }
            }


            foreach (P8DHWGenerationUnit u in this.building.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent g in u.Generators)
                {
                    if (g is P58HeatGeneratorDistrictComponent)
                    {
                        Supplement2MeasureDistrictHeatingCooling m = new Supplement2MeasureDistrictHeatingCooling();
                        m.IsForDHW = true;
                        m.strGeneratorID = g.strObjectID;
                        m.strGeneratorName = g.strName;
                        m.fQ_outg_NFW = g.fQ_outg_g.fValue;


                        if (this.building.ResultsGEG20.bIsForBEG21)
                        {
                            P1EnergySource pSrc = this.building.GetEnergySource(g.strEnergySource);
                            if (pSrc != null)
                            {
                                m.fEG = pSrc.fa_bio;
                            }
                            else
                            { m.fEG = 0; }

                        }
                        else
                        {
                            if (this.supplement2Input.bUseEnergySourcesEG)
                            {
                                P1EnergySource pSrc = this.building.GetEnergySource(g.strEnergySource);
                                if (pSrc != null)
                                {
                                    m.fEG = pSrc.fEGforGEGforDistrictHeatingCooling;
                                }
                            }
                            else
                            { m.fEG = this.supplement2Input.fEG_DistrictHeating; }
                        }
                        this.supplement2Result.Measures.Add(m);
                    }
                }
            }

            // Cooling is read from calculationBuilding, unlike heating and DHW, and no generator
            // ID or name is stored.
            foreach (P7Cooling.P7ColdGenerationUnit u in this.calculationBuilding.UnitCooling.Values)
            {
                foreach (P7Cooling.P7ColdGeneratorComponent g in u.Generators)
                {
                    if (g is P7Cooling.P7ColdGeneratorComponentCompressionChiller && (g as P7Cooling.P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
                    {

                        Supplement2MeasureDistrictHeatingCooling m = new Supplement2MeasureDistrictHeatingCooling();
                        m.IsForCooling = true;
                        m.fQ_outg_FK = g.fQ_C_outg.fValue;

                        if (this.building.ResultsGEG20.bIsForBEG21)
                        {
                            P1EnergySource pSrc = this.building.GetEnergySource(g.strEnergySource);
                            if (pSrc != null)
                            {
                                m.fEG = pSrc.fa_bio;
                            }
                            else
                            { m.fEG = 0; }

                        }
                        else
                        {
                            if (this.supplement2Input.bUseEnergySourcesEG)
                            {
                                P1EnergySource pSrc = this.building.GetEnergySource(g.strEnergySource);
                                if (pSrc != null)
                                {
                                    m.fEG = pSrc.fEGforGEGforDistrictHeatingCooling;
                                }
                            }
                            else
                            { m.fEG = this.supplement2Input.fEG_DistrictCooling; }
                        }
                        this.supplement2Result.Measures.Add(m);
                    }
                }
            }

        }

        /// <summary>
        /// Fasst das Ergebnis zusammen.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="fOut"></param>
        private void CalculateResult(DIN18599Building pBuilding, Supplement2Result fOut)
        {
            // Each measure type has its own calculator, which adds a weighted share to a
            // per-category fEG field. The BEG renewable amount of every type except the envelope
            // measure is summed separately.
            foreach (Supplement2Measure m in fOut.Measures)
            {
                if (m is Supplement2MeasureBiomassBoiler)
                {
                    this.CalculateBiomassBoiler(m as Supplement2MeasureBiomassBoiler, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureBiomassBoiler).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureCoGenBiogas)
                {
                    this.CalculateCoGenBiogas(m as Supplement2MeasureCoGenBiogas, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureCoGenBiogas).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureCoGenOther)
                {
                    this.CalculateCoGenOther(m as Supplement2MeasureCoGenOther, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureCoGenOther).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureEnEV)
                {
                    this.CalculateEnEV(m as Supplement2MeasureEnEV, fOut);
                }
                else if (m is Supplement2MeasureHeatPump)
                {
                    this.CalculateHeatPump(m as Supplement2MeasureHeatPump, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureHeatPump).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureHeatRecovery)
                {
                    this.CalculateHeatRecovery(m as Supplement2MeasureHeatRecovery, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureHeatRecovery).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureRegCooling)
                {
                    this.CalculateRegCooling(m as Supplement2MeasureRegCooling, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureRegCooling).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureSolar)
                {
                    this.CalculateSolar(pBuilding, m as Supplement2MeasureSolar, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureSolar).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureDistrictHeatingCooling)
                {
                    this.CalculateDistrictHeatingCooling(m as Supplement2MeasureDistrictHeatingCooling, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureDistrictHeatingCooling).fQ_outg_renewable_BEG;
                }
                else if (m is Supplement2MeasureElectricity)
                {
                    this.CalculateElectricity(m as Supplement2MeasureElectricity, fOut);
                    fOut.fQ_outg_Renewable += (m as Supplement2MeasureElectricity).fQ_outg_renewable_BEG;
                }
            }

            // The twelve category values are weighted fractions of the requirement, so a sum of 1
            // or more means fulfilled; heat pump 0.6 plus solar 0.5 gives 1.1.
            fOut.fEG_total = fOut.fEG_Bio_fest + fOut.fEG_Bio_gasKWK + fOut.fEG_Bio_oel + fOut.fEG_EnEV
                            + fOut.fEG_FK + fOut.fEG_KWK + fOut.fEG_NFW + fOut.fEG_regK + fOut.fEG_Solar
                            + fOut.fEG_WP + fOut.fEG_Electricity + fOut.fEG_WRG;

            fOut.bSupplement2Fulfilled = fOut.fEG_total >= 1;

            // Existing public buildings with an exception pass whatever the sum.
            if (this.supplement2Input.bIsExistingPublicBuilding && this.supplement2Input.bPublicBuildingWithException) { fOut.bSupplement2Fulfilled = true; }
            if (this.building.ResultsGEG20.bIsForBEG21) //SOLRETEC-698 
            {

                // The BEG21 ratio is computed only for a total above 0.01; 6000 renewable of 20000
                // gives 0.3.
                if (fOut.fQ_outg > 0.01f) { fOut.fRatio_Renewable = fOut.fQ_outg_Renewable / fOut.fQ_outg; }
            }
        }

        /// <summary>
        /// Example: network heat 6000, fQ_outg 20000 and fEG 0.6 give share 0.3 and renewable 3600,
        /// and 0.18 is added to fEG_NFW. With fEG of 0.5 or less nothing is added and a message is
        /// stored. The heating and cooling halves run for every measure, but each collector fills
        /// only one of the two output fields.
        /// </summary>
        private void CalculateDistrictHeatingCooling(Supplement2MeasureDistrictHeatingCooling m, Supplement2Result fOut)
        {
            m.fDG_NFW = m.fQ_outg_NFW / fOut.fQ_outg;
            m.fQ_outg_renewable_NFW = m.fQ_outg_NFW * m.fEG;
            if (m.fEG > 0.5f)
            {
                fOut.fEG_NFW += m.fDG_NFW * m.fEG;
            }
            else
            {
                m.strAdditionalInformation = "Anteil erneuerbarer Energien aus dem Wärmenetz erfüllt nicht den Mindestanteil von 50% nach GEG §44";
            }

            m.fDG_FK = m.fQ_outg_FK / fOut.fQ_outg;
            m.fQ_outg_renewable_FK = m.fQ_outg_FK * m.fEG;
            if (m.fEG > 0.5f)
            {
                fOut.fEG_FK += m.fDG_FK * m.fEG;
            }
            else
            {
                m.strAdditionalInformation = "Anteil erneuerbarer Energien aus dem Kältenetz erfüllt nicht den Mindestanteil von 50% nach GEG §44";
            }

            m.fDG = m.fDG_FK + m.fDG_NFW;

            // Reciprocal of the renewable fraction, e.g. 1 / 0.6 ≈ 1.67.
            m.fPA = 1 / m.fEG;
        }

        /// <summary>
        /// BEG21 sums the three yields into a share of fQ_outg and adds share / fPA. Otherwise the
        /// area-based measure (fA_c_total &gt; 0) lifts fEG_Solar to at least 1, so sufficient
        /// collector area alone fulfils the requirement, while per-generator measures add share /
        /// fPA.
        /// </summary>
        private void CalculateSolar(DIN18599Building pBuilding, Supplement2MeasureSolar m, Supplement2Result fOut)
        {
            //Achtung EnEV III, 30 nur für Solarthermie


            if (pBuilding.ResultsGEG20.bIsForBEG21)
            {
                m.fQ_Solar = m.fQ_h_sol + m.fQ_w_sol + m.fQ_c_outg_sol;

                m.fDG = m.fQ_Solar / fOut.fQ_outg;

                fOut.fEG_Solar += m.fDG / m.fPA;
            }
            else
            {
                if (m.fA_c_total > 0)
                {
                    m.fDG = m.fPA;

                    // Raises but never lowers: a sum already above 1 from earlier solar measures
                    // stays.
                    if (fOut.fEG_Solar < 1)
                    { fOut.fEG_Solar = 1; }
                }
                else
                {
                    //Ack Hier wird ja nie was reinmultipliziert
                    m.fQ_Solar = m.fQ_h_sol + m.fQ_w_sol + m.fQ_c_outg_sol;

                    m.fDG = m.fQ_Solar / fOut.fQ_outg;

                    fOut.fEG_Solar += m.fDG / m.fPA;
                }
            }
        }

        /// <summary>
        /// A flat-rate measure (fP_Total &gt; 0) adds fDG / fPA with fDG = fPA, i.e. 1 for a
        /// non-zero fPA, and so fulfils on its own. Otherwise the credited PV energy as a share of
        /// fQ_outg is divided by fPA; 2000 of 20000 gives 0.1 before the division.
        /// </summary>
        private void CalculateElectricity(Supplement2MeasureElectricity m, Supplement2Result fOut)
        {
            if (m.fP_Total > 0)
            {
                m.fDG = m.fPA;

                fOut.fEG_Electricity += m.fDG / m.fPA;
            }
            else
            {
                m.fDG = m.fQ_outg_PV / fOut.fQ_outg;
                fOut.fEG_Electricity += m.fDG / m.fPA;
            }
        }

        /// <summary>
        /// Regenerative cold as a share of the total output, divided by the measure's fPA.
        /// </summary>
        private void CalculateRegCooling(Supplement2MeasureRegCooling m, Supplement2Result fOut)
        {
            m.fDG = m.fQ_outg_regK / fOut.fQ_outg;

            fOut.fEG_regK += m.fDG / m.fPA;
        }

        /// <summary>
        /// Example: 9500 of fQ_outg 20000 gives share 0.475, which is then divided by fPA into
        /// fEG_WP.
        /// </summary>
        private void CalculateHeatPump(Supplement2MeasureHeatPump m, Supplement2Result fOut)
        {
            //EnEV III, 32
            m.fDG = m.fQ_outg_WP / fOut.fQ_outg;

            fOut.fEG_WP += m.fDG / m.fPA;
        }

        /// <summary>
        /// The saving is the total without heat recovery minus the total with it; 20000 and 17000
        /// give share 0.15 and 3000 renewable.
        /// </summary>
        private void CalculateHeatRecovery(Supplement2MeasureHeatRecovery m, Supplement2Result fOut)
        {
            //EnEV III, 33 und 34 

            m.fDG = (fOut.fQ_outg - m.fQ_outg_mitWRG) / fOut.fQ_outg;

            fOut.fEG_WRG += m.fDG / m.fPA;
            m.fQ_outg_renewable_BEG = fOut.fQ_outg - m.fQ_outg_mitWRG;
        }



        /// <summary>
        /// Existing public buildings: the worst ratio of mean U-value to its maximum across eight
        /// categories decides. A ratio up to 1 with primary energy not above the reference gives
        /// fEG_HT 1, a ratio below 1 otherwise gives (1 − ratio) / fPA_HT, and
        /// bPublicBuildingOtherFulfillment forces 1. Residential non-public buildings use 1 − H_T
        /// actual / reference; non-residential ones use 1 − worst ratio.
        /// </summary>
        protected internal void CalculateEnEV(Supplement2MeasureEnEV m, Supplement2Result fOut)
        {
            //EnEV III, 31
            if (this.supplement2Input.bIsExistingPublicBuilding)
            {
                float fDGEnEV = 0;
                // Starts at 0, and categories without area or maximum are skipped, so with no
                // valid category the ratio stays 0.
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.OpaqueCEsToOutside);
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.Rooflights);
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.TransparentFenestrationSystems);
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.CurtainWalls);
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.OpaqueCEsToOutside);
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.Rooflights);
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.TransparentFenestrationSystems);
                fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.CurtainWalls);

                // Example: actual 90 against reference 100 gives 0.1; above the reference the
                // value is negative.
                m.fDG_QP = 1 - m.fQP_Ist / m.fQP_Ref;

                if (fDGEnEV <= 1 && m.fDG_QP >= 0)
                {
                    m.fDG_HT = m.fDG_HT;
                    m.fEG_HT = 1;
                }
                else if (fDGEnEV < 1)
                {
                    m.fDG_HT = 1 - fDGEnEV;
                    m.fEG_HT = m.fDG_HT / m.fPA_HT;
                }
                // Applied after the envelope checks and overrides their outcome.
                if (this.supplement2Input.bPublicBuildingOtherFulfillment)
                {
                    m.fDG_HT = m.fPA_HT;
                    m.fEG_HT = 1;
                }

                m.fDG = m.fDG_HT;
                // Assigned rather than added, so any earlier value of fEG_EnEV is replaced.
                fOut.fEG_EnEV = m.fEG_HT;
            }
            else
            {
                if (this.bIsResidential)
                {
                    // Example: H_T actual 0.40 against reference 0.50 gives 0.2, which is divided
                    // by fPA_HT for the fEG value.
                    m.fDG_HT = 1 - m.fHT_Ist / m.fHT_Ref;
                    m.fEG_HT = m.fDG_HT / m.fPA_HT;

                    // A non-positive result leaves fDG and fEG_EnEV unchanged, so a worse envelope
                    // does not lower the sum.
                    if (m.fDG_HT > 0)
                    {
                        m.fDG = m.fDG_HT;
                        fOut.fEG_EnEV = m.fEG_HT;
                    }
                }
                else
                {
                    float fDGEnEV = 0;
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.OpaqueCEsToOutside);
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.Rooflights);
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.TransparentFenestrationSystems);
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueLowTemperature.CurtainWalls);
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.OpaqueCEsToOutside);
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.Rooflights);
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.TransparentFenestrationSystems);
                    fDGEnEV = this.GetMaxMeanUValueRatio(fDGEnEV, m.MeanUValueNormalTemperature.CurtainWalls);

                    // Example: a worst ratio of 0.8 gives share 0.2; a ratio of 1 or more adds
                    // nothing.
                    if (fDGEnEV < 1)
                    {
                        m.fDG = 1 - fDGEnEV;
                        fOut.fEG_EnEV += m.fDG / m.fPA_HT;
                    }
                }
            }
        }

        /// <summary>
        /// Example: gas output 5000 with fa_Bio 0.3, no oil or solid output and fQ_outg 20000 give
        /// 0.7 × 5000 / 20000 = 0.175, which is then divided by fPA.
        /// </summary>
        private void CalculateCoGenOther(Supplement2MeasureCoGenOther m, Supplement2Result fOut)
        {
            //EnEV III, Anlage, 35

            //Bislang besteht aber noch keine Möglichkeit aus "MeasureCoGenOther" den Bio-Anteil rauszubekommen
            m.fDG = (1 - m.fa_Bio) * m.fQ_outg_GasKWK / fOut.fQ_outg + m.fQ_outg_OilKWK / fOut.fQ_outg + m.fQ_outg_SolidKWK / fOut.fQ_outg;

            fOut.fEG_KWK += m.fDG / m.fPA;
        }

        /// <summary>
        /// Sums the cooling and heating parts, e.g. 1400 + 8000 = 9400. Times fa_Bio 1 over fQ_outg
        /// 20000 this gives 0.47, divided by fPA into fEG_Bio_gasKWK.
        /// </summary>
        private void CalculateCoGenBiogas(Supplement2MeasureCoGenBiogas m, Supplement2Result fOut)
        {
            //EnEV III, Anlage, 36


            m.fQ_outg_Gas_KWK = m.fQ_c_outg_Bio_gas + m.fQ_outg_CHP;
            m.fDG = m.fa_Bio * m.fQ_outg_Gas_KWK / fOut.fQ_outg;

            fOut.fEG_Bio_gasKWK += m.fDG / m.fPA;
        }

        /// <summary>
        /// Solid output counts fully, while oil and gas are weighted by fa_Bio; gas 10000 with
        /// fa_Bio 0.5 over 20000 gives 0.25. The gas share is divided by fPA_gas and added to
        /// fEG_Bio_gasKWK, the same sum biogas CHP uses; solid and oil use fPA.
        /// </summary>
        private void CalculateBiomassBoiler(Supplement2MeasureBiomassBoiler m, Supplement2Result fOut)
        {
            //EnEV III, Anlage, 37

            m.fDG_fest = m.fQ_outg_Bio_fest / fOut.fQ_outg;
            m.fDG_oel = m.fa_Bio * m.fQ_outg_Bio_Oel / fOut.fQ_outg;
            m.fDG_gas = m.fa_Bio * m.fQ_outg_Bio_gas / fOut.fQ_outg;

            fOut.fEG_Bio_fest += m.fDG_fest / m.fPA;
            fOut.fEG_Bio_oel += m.fDG_oel / m.fPA;
            fOut.fEG_Bio_gasKWK += m.fDG_gas / m.fPA_gas;

            m.fDG = m.fDG_fest + m.fDG_oel + m.fDG_gas;
        }


        /// <summary>
        /// Liefert das Maximum aus dem bisherigen Wert und dem Verhältnis von mittlerem U-Wert zum Höchstwert der Kategorie.
        /// </summary>
        protected internal float GetMaxMeanUValueRatio(float fMax, ResultsEnEV09MeanUandASingleCategory fr)
        {
            //Die Werte werden leider nur ausgelesen.

            if (fr.fSumA < 0.0001f || fr.MaxMeanUValue < 0.0001f) { return fMax; }


            // Example: mean 0.28 over maximum 0.35 gives 0.8, and the caller's value is returned
            // instead when larger. Categories with area or maximum below 0.0001 return early,
            // which also avoids dividing by zero.
            float MUWert = fr.MeanUValue / fr.MaxMeanUValue;

            return Math.Max(fMax, MUWert);
        }

        /// <summary>
        /// Weighted mean of the fzeta_AV of the cold generators supplied through this unit's
        /// chiller-water circuits. Each generator is weighted by its cold output × the unit's
        /// circuit contribution × the emission's contribution, all read from calculationBuilding.
        /// </summary>
        private float GetZetaAV(P58HeatGeneratorComponent pGenerator, P58GenerationUnit pUnit)
        {
            //auf die Umrechnung von Kältemitteltemperaturen auf Kälteerzeugertemperaturen wird verzichtet, ebensowie auf Doppelbelegungen.

            float nZaehler = 0;
            float nNenner = 0;

            foreach (P0UnitCircuitInterrelationElement p in this.calculationBuilding.UnitCircuitInterrelation.Interrelations.Values)
            {
                if (p.strIDUnit == pUnit.strObjectID)
                {
                    // Circuits of another type become null through the as-cast and are skipped.
                    P5HeatWaterForChillerCircuit pCir = this.calculationBuilding.CircuitHeatWaterChiller[p.strIDCircuit] as P5HeatWaterForChillerCircuit;

                    if (pCir != null)
                    {
                        float iGFaktor = p.fContribution;

                        foreach (P5HeatEmissionComponent e in pCir.Emissions)
                        {
                            float e1 = e.fContribution;

                            P7Cooling.P7ColdGenerationUnit pUE = this.calculationBuilding.GetUnitCooling(e.strIDLink);

                            foreach (P7Cooling.P7ColdGeneratorComponent Gen in pUE.Generators)
                            {
                                // Example: chillers with zeta 0.6 and 0.8 and cold outputs 1000
                                // and 3000, each at contribution 1, give (600 + 2400) / 4000 =
                                // 0.75.
                                nZaehler += Gen.fzeta_AV * Gen.fQ_C_outg.fValue * iGFaktor * e1;
                                nNenner += Gen.fQ_C_outg.fValue * iGFaktor * e1;
                            }

                        }
                    }
                }
            }

            // A zero numerator returns 0, which covers a unit with no linked chillers, where the
            // denominator would also be 0.
            if (nZaehler == 0) { return 0; } else { return nZaehler / nNenner; }
        }

        /// <summary>
        /// Switches off heat recovery on the given building's AC and ventilation units and returns
        /// whether anything changed. AC units are reset whenever their type is not NoHeatExchange,
        /// even at rate 0, while HasHeatRecovery also requires a rate above 0.0001.
        /// </summary>
        private bool RemoveHeatRecovery(DIN18599Building pBuilding)
        {
            //Wärmrückgewinnung der Lüftung und der lufttechnischen Anlagen (AC) aus, geht nur auf Ebene der Anlagen!

            bool bCanceled = false;

            foreach (P7Cooling.P7ACSystemUnit pAC in pBuilding.UnitAC.Values)
            {
                if (pAC.enumTypeHeatRecovery != (short)DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange)
                {
                    pAC.fHeatRecoveryRate = 0;
                    pAC.enumTypeHeatRecovery = (short)DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange;
                    bCanceled = true;
                }
            }

            // Both the exchanger flag and the efficiency are cleared, so the recalculation treats
            // the unit as having no heat recovery.
            foreach (P6RVSystemUnit pRV in pBuilding.UnitRV.Values)
            {
                if (pRV.bRVHeatExchanger && pRV.feta_WRG > 0.0001f)
                {
                    pRV.bRVHeatExchanger = false;
                    pRV.feta_WRG = 0;
                    bCanceled = true;
                }
            }

            return bCanceled;
        }

        /// <summary>
        /// Checks this.building whatever calculationBuilding is. Returns true at the first AC unit
        /// with a heat-recovery type and a rate above 0.0001, or the first ventilation unit with an
        /// exchanger and an efficiency above 0.0001.
        /// </summary>
        protected bool HasHeatRecovery()
        {
            //Prüft, ob Wärmerückgewinnung nach EnEV III,19 berücksichtigt und berechnet werden muss

            foreach (P7Cooling.P7ACSystemUnit pAC in this.building.UnitAC.Values)
            {
                if (pAC.enumTypeHeatRecovery != (short)DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange && pAC.fHeatRecoveryRate > 0.0001f)
                {
                    return true;
                }
            }

            foreach (P6RVSystemUnit pRV in this.building.UnitRV.Values)
            {
                if (pRV.bRVHeatExchanger && pRV.feta_WRG > 0.0001f)
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Sums the same annual output terms as CollectTotalHeatOutput, but from pBuilding, so the
        /// two totals are comparable. The AC fQ_m_ac term is read from calculationBuilding
        /// regardless of pBuilding.
        /// </summary>
        protected float GetHeatOutputWithHeatRecovery(DIN18599Building pBuilding)
        {
            //Ermittelt die Summe der Wärmemengen, die primär mit WRG zu tragen sind

            float fzaehler = 0;
            foreach (P5HeatGenerationUnit u in pBuilding.GetAllHeatGenerationUnits())
            {
                fzaehler += u.ResultsEnergy.Annual.fQ_h.b + u.ResultsEnergy.Annual.fQ_h.d + u.ResultsEnergy.Annual.fQ_h.ce + u.ResultsEnergy.Annual.fQ_h.s + u.ResultsEnergy.Annual.fQ_h_r.outg
                        + u.ResultsEnergy.Annual.fQ_h_ac.b + u.ResultsEnergy.Annual.fQ_h_ac.d + u.ResultsEnergy.Annual.fQ_h_ac.ce + u.ResultsEnergy.Annual.fQ_h_ac.s
                        + u.ResultsEnergy.Annual.fQ_rv.b + u.ResultsEnergy.Annual.fQ_rv.d + u.ResultsEnergy.Annual.fQ_rv.ce + u.ResultsEnergy.Annual.fQ_rv.s
                        + u.ResultsEnergy.Annual.fQ_w.d + u.ResultsEnergy.Annual.fQ_w.ce + u.ResultsEnergy.Annual.fQ_w.s;
            }
            foreach (P8DHWGenerationUnit u in pBuilding.GetAllDHWGenerationUnits())
            {
                fzaehler += u.ResultsEnergy.Annual.fQ_w.b + u.ResultsEnergy.Annual.fQ_w.d + u.ResultsEnergy.Annual.fQ_w.ce + u.ResultsEnergy.Annual.fQ_w.s;
            }

            foreach (P7Cooling.P7ColdGenerationUnit u in pBuilding.GetAllColdGenerationUnits())
            {
                fzaehler += u.ResultsEnergy.Annual.fQ_c.outg + u.ResultsEnergy.Annual.fQ_c_ac.outg + u.ResultsEnergy.Annual.fQ_c_rc.outg;
            }

            foreach (P7Cooling.P7ACSystemUnit u in this.calculationBuilding.GetAllACUnits())
            {
                fzaehler += u.ResultsEnergy.Annual.fQ_m_ac.outg;
            }

            return fzaehler;
        }

        /// <summary>
        /// Clears the result, then sums annual generation output from calculationBuilding: heating
        /// including h_r, AC heating, ventilation and DHW from heating units; DHW from DHW units;
        /// cold from cold units; and the AC fQ_m_ac term. fQ_outg is the sum of the eight
        /// subtotals.
        /// </summary>
        private void CollectTotalHeatOutput(Supplement2Result fOut)
        {
            //Gesamtenergiemenge die von extern zugeführt werden muss

            fOut.Clear();

            foreach (P5HeatGenerationUnit u in this.calculationBuilding.GetAllHeatGenerationUnits())
            {
                fOut.fQ_h_outg += u.ResultsEnergy.Annual.fQ_h.b + u.ResultsEnergy.Annual.fQ_h.d + u.ResultsEnergy.Annual.fQ_h.ce + u.ResultsEnergy.Annual.fQ_h.s + u.ResultsEnergy.Annual.fQ_h_r.outg;
                fOut.fQ_h_ac_outg += u.ResultsEnergy.Annual.fQ_h_ac.b + u.ResultsEnergy.Annual.fQ_h_ac.d + u.ResultsEnergy.Annual.fQ_h_ac.ce + u.ResultsEnergy.Annual.fQ_h_ac.s;
                fOut.fQ_rv_outg += u.ResultsEnergy.Annual.fQ_rv.b + u.ResultsEnergy.Annual.fQ_rv.d + u.ResultsEnergy.Annual.fQ_rv.ce + u.ResultsEnergy.Annual.fQ_rv.s;
                // DHW from heating units omits the b term, while DHW units include it.
                fOut.fQ_w_outg += u.ResultsEnergy.Annual.fQ_w.d + u.ResultsEnergy.Annual.fQ_w.ce + u.ResultsEnergy.Annual.fQ_w.s;
            }

            foreach (P8DHWGenerationUnit u in this.calculationBuilding.GetAllDHWGenerationUnits())
            {
                fOut.fQ_w_outg += u.ResultsEnergy.Annual.fQ_w.b + u.ResultsEnergy.Annual.fQ_w.d + u.ResultsEnergy.Annual.fQ_w.ce + u.ResultsEnergy.Annual.fQ_w.s;
            }

            foreach (P7Cooling.P7ColdGenerationUnit u in this.calculationBuilding.GetAllColdGenerationUnits())
            {
                fOut.fQ_c_outg += u.ResultsEnergy.Annual.fQ_c.outg;
                fOut.fQ_c_ac_outg += u.ResultsEnergy.Annual.fQ_c_ac.outg;
                fOut.fQ_rc_outg += u.ResultsEnergy.Annual.fQ_c_rc.outg;
            }

            foreach (P7Cooling.P7ACSystemUnit u in this.calculationBuilding.GetAllACUnits())
            {
                fOut.fQ_m_outg += u.ResultsEnergy.Annual.fQ_m_ac.outg;
            }

            // Most calculators divide by this total, so their shares are fractions of it.
            fOut.fQ_outg = fOut.fQ_h_outg + fOut.fQ_h_ac_outg + fOut.fQ_c_outg + fOut.fQ_c_ac_outg + fOut.fQ_w_outg + fOut.fQ_m_outg + fOut.fQ_rv_outg + fOut.fQ_rc_outg;
        }

        /// <summary>
        /// Uses the building's copy constructor when its settings ask for it. Otherwise it
        /// serialises the building into memory with BinaryFormatter and reads it back, giving a
        /// separate object graph. An exception in either step is reported through the kernel's
        /// event interface when present and makes it return null, which the caller handles by using
        /// the original.
        /// </summary>
        protected DIN18599Building CloneBuilding(DIN18599Building pBuilding)
        {

            if (pBuilding.Settings.UseCopyConstructorForCloning)
            {
                return pBuilding.CloneThis();
            }
            else
            {
                MemoryStream fs = null;
                BinaryFormatter bf = new BinaryFormatter();

                // Simple style records assembly names without full version information.
                bf.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple;

                try
                {
                    // Save data.
                    fs = new MemoryStream();
                    bf.Serialize(fs, pBuilding);
                }
                catch (Exception ex)
                {
                    if (this.kernel.GetAdditionalInterfaces() != null && this.kernel.GetAdditionalInterfaces().theEvents != null)
                    {
                        this.kernel.GetAdditionalInterfaces().theEvents.TriggerError(42, "general_error_0001", ex.Message + "\r\n" + ex.StackTrace, false);
                    }
                    fs.Close();
                    return null;
                }

                // Reconstruct data

                object o = null;

                try
                {
                    // Rewound so that deserialisation reads from the start of what was just
                    // written.
                    fs.Position = 0;
                    o = bf.Deserialize(fs);
                }
                catch (Exception ex2)
                {
                    if (this.kernel.GetAdditionalInterfaces() != null && this.kernel.GetAdditionalInterfaces().theEvents != null)
                    {
                        this.kernel.GetAdditionalInterfaces().theEvents.TriggerError(42, "general_error_0001", ex2.Message + "\r\n" + ex2.StackTrace, false);
                    }
                    fs.Close();
                    return null;
                }
                fs.Close();
                return (DIN18599Building)o;

            }
        }
    }
}
