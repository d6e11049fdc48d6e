/*
 * Holds the computed LCA figures for one building as plain settable values, with no logic of its
 * own. Two ResultsLCAPerModule objects carry the GWP and PENRT impacts. The B6 electricity final
 * energy is kept twice, as an annual float and as a P0MonthlyValue, for the total, the three
 * sub-modules and the two on-site production figures. Every object-valued field is created on
 * construction, so a fresh instance can be read and filled without null checks; only a setter
 * passing null changes that. No property checks or derives anything, so keeping annual and monthly
 * values, and totals and sub-modules, consistent is the job of the code that fills the set.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// LCA results of one building (the actual building or the reference building): the impacts
    /// per module for GWP and PENRT, the final energy of module B6 as annual values (f...) and
    /// monthly values (mv...) in kWh, the final energy of the other (non-electrical) energy
    /// carriers per carrier, the building masses and the PV peak power of the reference building.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class ResultSetLCA
    {
        /// <summary>
        /// Each ResultSetLCA creates its own pair of per-module objects, so the actual and
        /// reference result sets never share impact values unless a setter assigns the same
        /// instance to both.
        /// </summary>
        private ResultsLCAPerModule m_GWP = new ResultsLCAPerModule();
        private ResultsLCAPerModule m_PENRT = new ResultsLCAPerModule();
        /// <summary>
        /// Has no initializer, so it holds the enum's zero value until the filling code sets it.
        /// </summary>
        private LCAEnums.AmbitionLevel m_enumAmbitionLevel;
        private float m_fFinalEnergy_ElectricalPower_B6 = 0.0f;
        /// <summary>
        /// Annual counterparts of B6_1, B6_2 and B6_3 in kWh; each is read and written
        /// independently of fFinalEnergy_ElectricalPower_B6.
        /// </summary>
        private float m_fFinalEnergy_ElectricalPower_B6_1 = 0.0f;
        private float m_fFinalEnergy_ElectricalPower_B6_2 = 0.0f;
        private float m_fFinalEnergy_ElectricalPower_B6_3 = 0.0f;
        /// <summary>
        /// Two separate on-site figures: electricity produced on the site, and the part of it that
        /// is also used there; both are plain values written by the filling code.
        /// </summary>
        private float m_fFinalEnergy_ElectricalPower_ProducedOnSite = 0.0f;
        private float m_fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite = 0.0f;
        /// <summary>
        /// One annual value for the other (non-electrical) carriers, kept beside the per-carrier
        /// list at the end of the field block.
        /// </summary>
        private float m_fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand = 0.0f;
        private float m_fKWPeakPV = 0.0f;
        private float m_fTotalBuildingMass = 0.0f;
        private float m_fRenewableMaterialsBuildingMass = 0.0f;
        /// <summary>
        /// Monthly series matching the annual floats above one for one; each starts as its own
        /// empty P0MonthlyValue.
        /// </summary>
        private P0MonthlyValue m_mvFinalEnergy_ElectricalPower_B6 = new P0MonthlyValue();
        private P0MonthlyValue m_mvFinalEnergy_ElectricalPower_B6_1 = new P0MonthlyValue();
        private P0MonthlyValue m_mvFinalEnergy_ElectricalPower_B6_2 = new P0MonthlyValue();
        private P0MonthlyValue m_mvFinalEnergy_ElectricalPower_B6_3 = new P0MonthlyValue();
        private P0MonthlyValue m_mvFinalEnergy_ElectricalPower_ProducedOnSite = new P0MonthlyValue();
        private P0MonthlyValue m_mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite = new P0MonthlyValue();
        /// <summary>
        /// One entry per energy carrier (matched by strEnergySourceID) related to the lower
        /// heating value.
        /// </summary>
        private List<ResultsEnEVEnergySummaryFinalEnergy> m_OtherEnergySourcesByEnergyCarrier_HI = new List<ResultsEnEVEnergySummaryFinalEnergy>();

        /// <summary>
        /// Nothing to do here: the field initializers already create every nested object and zero
        /// every number.
        /// </summary>
        public ResultSetLCA()
        {
        }

        /// <summary>
        /// The getter hands out the live object, so a write such as GWP.A1_3 = x changes this
        /// result set directly rather than a copy.
        /// </summary>
        public ResultsLCAPerModule GWP
        {
            get { return m_GWP; }
            set { m_GWP = value; }
        }
        public ResultsLCAPerModule PENRT
        {
            get { return m_PENRT; }
            set { m_PENRT = value; }
        }
        public LCAEnums.AmbitionLevel enumAmbitionLevel
        {
            get { return m_enumAmbitionLevel; }
            set { m_enumAmbitionLevel = value; }
        }
        public float fFinalEnergy_ElectricalPower_B6
        {
            get { return m_fFinalEnergy_ElectricalPower_B6; }
            set { m_fFinalEnergy_ElectricalPower_B6 = value; }
        }
        public float fFinalEnergy_ElectricalPower_B6_1
        {
            get { return m_fFinalEnergy_ElectricalPower_B6_1; }
            set { m_fFinalEnergy_ElectricalPower_B6_1 = value; }
        }
        public float fFinalEnergy_ElectricalPower_B6_2
        {
            get { return m_fFinalEnergy_ElectricalPower_B6_2; }
            set { m_fFinalEnergy_ElectricalPower_B6_2 = value; }
        }
        public float fFinalEnergy_ElectricalPower_B6_3
        {
            get { return m_fFinalEnergy_ElectricalPower_B6_3; }
            set { m_fFinalEnergy_ElectricalPower_B6_3 = value; }
        }
        public float fFinalEnergy_ElectricalPower_ProducedOnSite
        {
            get { return m_fFinalEnergy_ElectricalPower_ProducedOnSite; }
            set { m_fFinalEnergy_ElectricalPower_ProducedOnSite = value; }
        }
        public float fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite
        {
            get { return m_fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite; }
            set { m_fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite = value; }
        }
        public float fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand
        {
            get { return m_fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand; }
            set { m_fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand = value; }
        }
        public float fKWPeakPV
        {
            get { return m_fKWPeakPV; }
            set { m_fKWPeakPV = value; }
        }
        public float fTotalBuildingMass
        {
            get { return m_fTotalBuildingMass; }
            set { m_fTotalBuildingMass = value; }
        }
        public float fRenewableMaterialsBuildingMass
        {
            get { return m_fRenewableMaterialsBuildingMass; }
            set { m_fRenewableMaterialsBuildingMass = value; }
        }
        public P0MonthlyValue mvFinalEnergy_ElectricalPower_B6
        {
            get { return m_mvFinalEnergy_ElectricalPower_B6; }
            set { m_mvFinalEnergy_ElectricalPower_B6 = value; }
        }
        public P0MonthlyValue mvFinalEnergy_ElectricalPower_B6_1
        {
            get { return m_mvFinalEnergy_ElectricalPower_B6_1; }
            set { m_mvFinalEnergy_ElectricalPower_B6_1 = value; }
        }
        public P0MonthlyValue mvFinalEnergy_ElectricalPower_B6_2
        {
            get { return m_mvFinalEnergy_ElectricalPower_B6_2; }
            set { m_mvFinalEnergy_ElectricalPower_B6_2 = value; }
        }
        public P0MonthlyValue mvFinalEnergy_ElectricalPower_B6_3
        {
            get { return m_mvFinalEnergy_ElectricalPower_B6_3; }
            set { m_mvFinalEnergy_ElectricalPower_B6_3 = value; }
        }
        public P0MonthlyValue mvFinalEnergy_ElectricalPower_ProducedOnSite
        {
            get { return m_mvFinalEnergy_ElectricalPower_ProducedOnSite; }
            set { m_mvFinalEnergy_ElectricalPower_ProducedOnSite = value; }
        }
        public P0MonthlyValue mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite
        {
            get { return m_mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite; }
            set { m_mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite = value; }
        }
        /// <summary>
        /// Hidden from COM because generic List types cannot be exposed through COM interop; .NET
        /// callers still use it normally.
        /// </summary>
        [ComVisible(false)]
        public List<ResultsEnEVEnergySummaryFinalEnergy> OtherEnergySourcesByEnergyCarrier_HI
        {
            get { return m_OtherEnergySourcesByEnergyCarrier_HI; }
            set { m_OtherEnergySourcesByEnergyCarrier_HI = value; }
        }
    }
}
