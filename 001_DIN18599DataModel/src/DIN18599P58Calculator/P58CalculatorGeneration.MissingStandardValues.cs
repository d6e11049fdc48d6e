using System;
using System.Collections;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Standard values of the manually fed biomass generators (DIN V 18599-5, 7.4.3.4.4, Table 68),
    /// the gas heated DHW storage (DIN V 18599-8), the DHW data of the ventilation heat pump
    /// (DIN V 18599-6) and the heating limit temperature of the heat pump. Each Standard_X returns
    /// the user value unless its standard flag is set. The tables these standard values come from
    /// are not held by the method parameters of this library, so a set standard flag is reported as
    /// an error (the value has to be entered) and the entered value is kept.
    /// </summary>
    internal partial class P58CalculatorGeneration
    {
        #region biomass manually loaded

        /// <summary>
        /// Reports a standard value whose table is not available: error P58_Calculator_Error_0047
        /// naming the quantity and the place in the standard.
        /// </summary>
        private void StandardValueNotAvailable(string pQuantity, string pSource)
        {
            if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError((short)31, "P58_Calculator_Error_0047", "Standardwert " + pQuantity + " (" + pSource + ") liegt nicht vor, bitte den Wert eingeben.");
        }

        /// <summary>
        /// Ratio A of equation 90 (A_Auf / (L * B * n_G)); DIN V 18599-5 7.4.3.4.4.5.
        /// </summary>
        protected internal virtual float Standard_Ratio_A(bool pStandard, float pRatio_A)
        {
            if (pStandard)
                StandardValueNotAvailable("A_Auf / A", "DIN V 18599-5 7.4.3.4.4.5, Gl. 90");
            return pRatio_A;
        }

        /// <summary>
        /// Efficiency in operation eta_Betrieb; DIN V 18599-5 Table 68 (N_CH = 2).
        /// </summary>
        protected internal virtual float Standard_eta_Betrieb(bool pStandard, float peta_Betrieb)
        {
            if (pStandard)
                StandardValueNotAvailable("eta_Betrieb", "DIN V 18599-5 Tabelle 68");
            return peta_Betrieb;
        }

        /// <summary>
        /// Efficiency of the total cycle eta_GZ, from eta_Betrieb; DIN V 18599-5 Table 68.
        /// </summary>
        protected internal virtual float Standard_eta_GZ(bool pStandard, float peta_GZ, float peta_Betrieb)
        {
            if (pStandard)
                StandardValueNotAvailable("eta_GZ", "DIN V 18599-5 Tabelle 68");
            return peta_GZ;
        }

        /// <summary>
        /// Mean daily running share of the heating circuit z_HK,m; DIN V 18599-5 Table 68.
        /// </summary>
        protected internal virtual float Standard_z_HK_m(bool pStandard, float pz_HK_m)
        {
            if (pStandard)
                StandardValueNotAvailable("z_HK,m", "DIN V 18599-5 Tabelle 68");
            return pz_HK_m;
        }

        /// <summary>
        /// Maximum storage temperature theta_h,s,max in °C; DIN V 18599-5 Table 68.
        /// </summary>
        protected internal virtual float Standard_theta_h_s_max(bool pStandard, float ptheta_h_s_max)
        {
            if (pStandard)
                StandardValueNotAvailable("theta_h,s,max", "DIN V 18599-5 Tabelle 68");
            return ptheta_h_s_max;
        }

        /// <summary>
        /// Maximum nominal output Qdot_N,max in kW from the maximum heating demand; DIN V 18599-5
        /// 7.4.3.4.4.4.
        /// </summary>
        protected internal virtual float Standard_Qdot_N_max(bool pStandard, float pQdot_N_max, float pQdot_h_max)
        {
            if (pStandard)
                StandardValueNotAvailable("Qdot_N,max", "DIN V 18599-5 7.4.3.4.4.4");
            return pQdot_N_max;
        }

        /// <summary>
        /// Minimum nominal output Qdot_N,min in kW from Qdot_N,max; DIN V 18599-5 7.4.3.4.4.4.
        /// </summary>
        protected internal virtual float Standard_Qdot_N_min(bool pStandard, float pQdot_N_min, float pQdot_N_max)
        {
            if (pStandard)
                StandardValueNotAvailable("Qdot_N,min", "DIN V 18599-5 7.4.3.4.4.4");
            return pQdot_N_min;
        }

        /// <summary>
        /// Heat of one total cycle Q_N,GZ in kWh from Qdot_N,max; DIN V 18599-5 Table 68.
        /// </summary>
        protected internal virtual float Standard_Q_N_GZ(bool pStandard, float pQ_N_GZ, float pQdot_N_max)
        {
            if (pStandard)
                StandardValueNotAvailable("Q_N,GZ", "DIN V 18599-5 Tabelle 68");
            return pQ_N_GZ;
        }

        /// <summary>
        /// Auxiliary energy of one total cycle Q_aux,GZ in kWh from Qdot_N,max and the control;
        /// DIN V 18599-5 Table 68 / 7.4.3.4.5.1.
        /// </summary>
        protected internal virtual float Standard_Q_aux_GZ(bool pStandard, float pQ_aux_GZ, float pQdot_N_max, short pBiomassControl)
        {
            if (pStandard)
                StandardValueNotAvailable("Q_aux,GZ", "DIN V 18599-5 Tabelle 68");
            return pQ_aux_GZ;
        }

        /// <summary>
        /// Electric operating factor f_el,Betrieb from Qdot_N,max and the control; DIN V 18599-5
        /// Table 68 / 7.4.3.4.5.1.
        /// </summary>
        protected internal virtual float Standard_f_el_Betrieb(bool pStandard, float pf_el_Betrieb, float pQdot_N_max, short pBiomassControl)
        {
            if (pStandard)
                StandardValueNotAvailable("f_el,Betrieb", "DIN V 18599-5 Tabelle 68");
            return pf_el_Betrieb;
        }

        /// <summary>
        /// Water volume of the heating circuit V_HK from the geometry of the supplied area;
        /// DIN V 18599-5 7.4.3.4.4.2 (equation 87).
        /// </summary>
        protected internal virtual float Standard_V_HK(bool pStandard, float pV_HK, P0Geometry pGeometry)
        {
            if (pStandard)
                StandardValueNotAvailable("V_HK", "DIN V 18599-5 7.4.3.4.4.2, Gl. 87");
            return pV_HK;
        }

        #endregion

        #region heated storage

        /// <summary>
        /// Nominal output of the gas heated DHW storage from its volume; DIN V 18599-8.
        /// </summary>
        protected internal virtual float Standard_Qdot_N_HeatedStorage(bool pStandard, float pQdot_N, float pV_s)
        {
            if (pStandard)
                StandardValueNotAvailable("Qdot_N (gasbeheizter Speicher)", "DIN V 18599-8");
            return pQdot_N;
        }

        /// <summary>
        /// Efficiency at nominal load of the gas heated DHW storage; DIN V 18599-8.
        /// </summary>
        protected internal virtual float Standard_eta_k_100_HeatedStorage(bool pStandard, float peta_k_100)
        {
            if (pStandard)
                StandardValueNotAvailable("eta_k,100 (gasbeheizter Speicher)", "DIN V 18599-8");
            return peta_k_100;
        }

        #endregion

        #region ventilation heat pump and heat pump

        /// <summary>
        /// Standard DHW data of the ventilation heat pump (DIN V 18599-6). The method parameters
        /// hold only the heating rows of Table 30, so the run stops with an error, as the heating
        /// sibling does when its table is empty; the DHW data have to be entered.
        /// </summary>
        protected ArrayList Standard_DataPerBinRVDHW(P6Enums.RVSystem pSystem, short pHeatPumpRV, bool pHeatRecovery, string pID, string pName)
        {
            if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pID, pName, Event.SeverityLevel.Exception, "P58_Calculator_Error_0010", "Wärmepumpe: keine Standard-Kennwerte für die Trinkwassererwärmung (DIN V 18599-6) vorhanden, bitte Datensätze angeben.", true);
            return new ArrayList();
        }

        /// <summary>
        /// Heating limit temperature theta_HG of the heat pump in °C. Its calculation for the
        /// supplied space heating is not held by this library, so a request is reported as a
        /// warning and the entered value (15 °C unless changed) is kept.
        /// </summary>
        protected internal virtual float Standard_theta_t(float ptheta_HG, bool pCalculate, P58HeatGeneratorHeatPumpComponent pHeatPump, DIN18599Building pBuilding, P5OperatingData pOP)
        {
            if (pCalculate && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName, (short)30, "P58_Calculator_Warning_0014", "Wärmepumpe: die Heizgrenztemperatur wird nicht berechnet, es gilt der angegebene Wert " + ptheta_HG + " °C.");
            return ptheta_HG;
        }

        #endregion

        /// <summary>
        /// Splits the load of a unit between its bivalent stoves and the other generators
        /// (DIN V 18599-5:2018). The standard shares of the stoves are not held by this library,
        /// so the request is reported as an error and the generators keep the whole load.
        /// </summary>
        protected internal virtual void PrecalculateDecentralFuelSystem(DIN18599Building pBuilding, P5HeatGenerationUnit pUnit)
        {
            StandardValueNotAvailable("Anteile bivalenter Einzelöfen", "DIN V 18599-5:2018");
        }
    }
}
