using System.Collections.Generic;

namespace FenreRia
{
    public static partial class ExtensionEnergyResultConversion
    {
        internal static void AddEnergyResultsBySource(this EnergyResultsConversion _this, List<EnergyResultsConversion> enLst, EnergySource engConv, EnergyQuantityCommon eqc, float resultFactor = 1, bool aux = false)
        {
            EnergyResultsConversion erc2Sum = null;
            foreach (EnergyResultsConversion _erc in enLst)
            {
                if (_erc.referenceID == engConv.referenceID)
                    erc2Sum = _erc;
            }

            if (erc2Sum == null)
            {
                erc2Sum = new EnergyResultsConversion();
                erc2Sum.referenceID = engConv.referenceID;
                erc2Sum.Name = engConv.Name;
                erc2Sum.PrimaryEnergyFactor = engConv.ConversionFactor;
                erc2Sum.HsHi = engConv.HsHiFactor;
                erc2Sum.CO2Factor = engConv.CO2Factor;
                enLst.Add(erc2Sum);
            }

            _this.PrimaryEnergyFactor = engConv.ConversionFactor;
            _this.HsHi = engConv.HsHiFactor;
            _this.CO2Factor = engConv.CO2Factor;

            float ed = eqc.AnnualValue + (aux ? eqc.AuxiliaryEnergy : 0);
            {
                erc2Sum.DeliveredEnergy = erc2Sum.DeliveredEnergy + ed;
                _this.DeliveredEnergy = _this.DeliveredEnergy + ed;
            }

            {
                erc2Sum.PrimaryEnergyOrCO2 = erc2Sum.PrimaryEnergyOrCO2 + (ed * resultFactor);
                _this.PrimaryEnergyOrCO2 = _this.PrimaryEnergyOrCO2 + (ed * resultFactor);
            }
        }
    }
}
