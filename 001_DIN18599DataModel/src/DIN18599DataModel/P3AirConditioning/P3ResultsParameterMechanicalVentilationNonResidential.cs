using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P7Cooling;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Functions of the mechanical ventilation of a non-residential zone as found for a
    /// calculation (P3CheckConsistency.CollectACInformationForUnitFromZones): heating, cooling and
    /// humidification, supply and exhaust air, the kind of volume flow control and the AC unit the
    /// zone is linked to. Created new for every calculation.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3ResultsParameterMechanicalVentilationNonResidential : ICloneable
    {
        public P3ResultsParameterMechanicalVentilationNonResidential()
        {
        }

        public P3ResultsParameterMechanicalVentilationNonResidential(P3ResultsParameterMechanicalVentilationNonResidential pExistingObject)
        {
            if (pExistingObject == null)
                return;
            bWithHeating = pExistingObject.bWithHeating;
            bWithCooling = pExistingObject.bWithCooling;
            bWithHumidification = pExistingObject.bWithHumidification;
            bHumidificationWithoutTolerance = pExistingObject.bHumidificationWithoutTolerance;
            bHasSupplyAir = pExistingObject.bHasSupplyAir;
            bHasExhaustAir = pExistingObject.bHasExhaustAir;
            bIsKVS = pExistingObject.bIsKVS;
            bIsKVSWithIncreasedVolumeFlowToMeetCoolingDemand = pExistingObject.bIsKVSWithIncreasedVolumeFlowToMeetCoolingDemand;
            bIsVVS_TimeOrUsageControlled = pExistingObject.bIsVVS_TimeOrUsageControlled;
            bIsVVS_VVS_ForEntireCooling = pExistingObject.bIsVVS_VVS_ForEntireCooling;
            LinkedUnit = pExistingObject.LinkedUnit;
        }

        public object Clone()
        {
            return new P3ResultsParameterMechanicalVentilationNonResidential(this);
        }

        public bool bWithHeating { get; set; }
        public bool bWithCooling { get; set; }
        public bool bWithHumidification { get; set; }
        /// <summary>humidification without tolerance (strict requirement)</summary>
        public bool bHumidificationWithoutTolerance { get; set; }
        public bool bHasSupplyAir { get; set; }
        public bool bHasExhaustAir { get; set; }
        /// <summary>constant volume flow (KVS)</summary>
        public bool bIsKVS { get; set; }
        /// <summary>constant volume flow raised to meet the cooling demand</summary>
        public bool bIsKVSWithIncreasedVolumeFlowToMeetCoolingDemand { get; set; }
        /// <summary>variable volume flow, time or usage controlled (VVS)</summary>
        public bool bIsVVS_TimeOrUsageControlled { get; set; }
        /// <summary>variable volume flow covering the entire cooling</summary>
        public bool bIsVVS_VVS_ForEntireCooling { get; set; }
        /// <summary>AC unit that supplies the zone</summary>
        public P7ACSystemUnit LinkedUnit { get; set; }
    }
}
