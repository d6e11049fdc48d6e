using System;
using System.Runtime.InteropServices;
using BeldeRen;
using BeldeRen.DIN13370Calculator;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;

namespace DIN13370ForEvdaNia
{
    /// <summary>
    /// Ground heat transfer according to DIN EN ISO 13370 as a part of a kernel: runs the kernel's
    /// DIN 13370 calculator (the one of its P2 calculator) on a building outside the full
    /// calculation. The kernel advises it of its interfaces and calculators once.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class DIN13370ForKernel
    {
        private AdditionalInterfaces m_AdditionalInterfaces;
        private CalculatorsInterfaces m_CalculatorsInterfaces;

        public void AdviseMethodParameters(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
        {
            m_AdditionalInterfaces = pAdditionalInterfaces;
            m_CalculatorsInterfaces = pCalculatorsInterfaces;
        }

        /// <summary>
        /// Calculates the climate data for the ground (annual mean, amplitude, coldest month, the
        /// monthly equivalent outside temperatures and the ground properties) and the heat flows
        /// of the ground elements. pForEnEV: the EnEV/GEG proofs always use the reference climate
        /// "c_RefClimate_Dtl"; otherwise the building's own climate (the reference climate if none).
        /// Returns 0 if the calculation is carried out, otherwise -1 (reported through the events).
        /// </summary>
        public short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding, bool pForEnEV)
        {
            if (pBuilding == null)
            {
                if (m_AdditionalInterfaces != null && m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001"); //object reference not set
                return -1;
            }

            try
            {
                Calculator13370LowerCompletion calculator = null;
                if (m_CalculatorsInterfaces != null && m_CalculatorsInterfaces.CalculatorP2 != null)
                    calculator = m_CalculatorsInterfaces.CalculatorP2.theCalculator13370Ground;
                if (calculator == null)
                    calculator = new Calculator13370LowerCompletion(m_AdditionalInterfaces ?? pBuilding.AdditionalInterfaces);

                if (pBuilding.ResultsParameterBuilding == null)
                    pBuilding.ResultsParameterBuilding = new DIN18599BuildingResultsParameter();

                P10ClimaticZone climate = pBuilding.ClimaticZone;
                if (climate == null || (pForEnEV && !climate.strObjectID.StartsWith("c_RefClimate_Dtl")))
                    climate = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
                pBuilding.ResultsParameterBuilding.ClimaticZone = climate;

                // the calculator sums the monthly values up, so they start from zero
                pBuilding.ResultsParameterBuilding.ResultsDIN13370 = new DIN13370ResultsBuilding();

                calculator.Calclulate_ClimateData13370_Building(pBuilding);
                calculator.Calclulate_AllConstructionElements_HeatFlow(pBuilding);
                return 0;
            }
            catch (DIN18599InternalException)
            {
                // already reported
                return -1;
            }
            catch (Exception ex)
            {
                if (m_AdditionalInterfaces != null && m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001",
                        ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
                return -1;
            }
        }
    }
}
