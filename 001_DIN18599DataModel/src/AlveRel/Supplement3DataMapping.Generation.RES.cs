/*
 * Fills the report building's ElectricalSystem with one PhotovoltaicField per PV generator and one
 * MicroWindPower per wind generator of the calculated building's renewable unit. Both methods
 * create ElectricalSystem only when missing and replace only their own list, so their order does
 * not matter.
 */
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P9Renewable;
using CyvaNo;
using System.Collections.Generic;

namespace AlveRel
{
    partial class Supplement3DataMapping
    {
        /// <summary>
        /// Keeps an existing ElectricalSystem but replaces its PV list, so repeated calls do not
        /// duplicate fields. Yields are taken as they are, without the inverseConditionedArea scaling used for
        /// cooling.
        /// </summary>
        void MapRenewableElectricalSystemPhotovoltaicField()
        {
            if (reportProject.Building.ElectricalSystem == null)
            {
                reportProject.Building.ElectricalSystem = new ElectricalSystem();
            }
            reportProject.Building.ElectricalSystem.PhotovoltaicField = new List<PhotovoltaicField>();

            foreach (P9RenewableGeneratorPV generatorPV in calculatedBuilding.UnitRenewable.GetPVGenerators())
            {
                PhotovoltaicField photovoltaicField = new PhotovoltaicField();

                photovoltaicField.Description = generatorPV.strName;
                // Formats the incline with no decimals, so 29.6 becomes "30"; Orientation is the
                // name of the enum member.
                photovoltaicField.Inclination = string.Format("{0:f0}", generatorPV.fIncline);
                photovoltaicField.Orientation = generatorPV.enumOrientation.ToString();
                photovoltaicField.PeakPower = generatorPV.fP_pk;
                photovoltaicField.YieldsOfPlant = generatorPV.Q_f_prod_PV.fValue;

                reportProject.Building.ElectricalSystem.PhotovoltaicField.Add(photovoltaicField);
            }
        }

        /// <summary>
        /// Same pattern as the PV method. The single unscaled Q_f_prod_WEA value fills both Amount
        /// and UsefulCountableAmount.
        /// </summary>
        void MapRenewableElectricalSystemMicroWindPower()
        {
            if (reportProject.Building.ElectricalSystem == null)
            {
                reportProject.Building.ElectricalSystem = new ElectricalSystem();
            }
            reportProject.Building.ElectricalSystem.MicroWindPower = new List<MicroWindPower>();

            foreach (P9RenewableGeneratorWind generatorWind in calculatedBuilding.UnitRenewable.GetWindGenerators())
            {
                reportProject.Building.ElectricalSystem.MicroWindPower.Add(new MicroWindPower()
                {
                    Description = generatorWind.strName,
                    HubHeightOfWindTurbine = generatorWind.fHubHeight,
                    RotorSurfaceOfWindTurbine = generatorWind.fA_Rotor,
                    EnergyYields = new EnergyYields()
                    {
                        Amount = generatorWind.Q_f_prod_WEA.fValue,
                        UsefulCountableAmount = generatorWind.Q_f_prod_WEA.fValue
                    }
                });
            }
        }
    }
}
