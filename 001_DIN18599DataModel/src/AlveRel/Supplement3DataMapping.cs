using DIN18599DataModel.A0GeneralModel;
using DIN18599DataModel.A0GeneralModel.Building;
using DIN18599DataModel.A0GeneralModel.Building.ShareVariable;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.ConditionedZone;
using DIN18599DataModel.P0GeneralModel.ConditionedZone.Aggregated;
using DIN18599DataModel.P0GeneralModel.ConditionedZone.DistributionSystems;
using DIN18599DataModel.P0GeneralModel.ConditionedZone.Ventilation;
using DIN18599DataModel.P0GeneralModel.ConditionedZone.VentilationZone;
using DIN18599DataModel.P0GeneralModel.ThermalZone;
using DIN18599DataModel.P0GeneralModel.ThermalZone.Lighting;
using DIN18599DataModel.P0GeneralModel.ThermalZone.SlabArea;
using DIN18599DataModel.P0GeneralModel.TimeSeries;
using DIN18599DataModel.P0GeneralModel.TimeSeries.Enumerations;
using DIN18599DataModel.P0GeneralModel.TimeSeries.Enumerations.Ventilation;
using DIN18599DataModel.P0GeneralModel.TimeSeries.VariableEnumeration;
using DIN18599DataModel.P0GeneralModel.UtilizationProfile;
using DIN18599DataModel.P0GeneralModel.UtilizationProfile.Enumerations;
using GG18599DataModel.ModellParameters;
using GG18599DataModel.ModellParameters.ConditionedZone;
using GG18599DataModel.ModellParameters.ConditionedZone.Ventilation;
using GG18599DataModel.ModellParameters.ConditionedZone.VentilationZone;
using GG18599DataModel.ModellParameters.ThermalZone;
using GG18599DataModel.ModellParameters.ThermalZone.Lighting;
using GG18599DataModel.ModellParameters.ThermalZone.SlabArea;
using GG18599DataModel.ModellParameters.TimeSeries;
using GG18599DataModel.ModellParameters.UtilizationProfile;
using GG18599DataModel.Tables;
using GG18599DataModel.Tables.General;
using GG18599DataModel.Tables.TechnicalSystems;
using GG18599DataModel.Tables.UsageTypes;
using CyvaNo;
using CyvaNo.Supplement3;
using CyvaNo.Supplement3.ConditionedZone;
using CyvaNo.Supplement3.Energy;
using CyvaNo.Supplement3.GeneralData;
using CyvaNo.Supplement3.OptionalRequirements;
using CyvaNo.Supplement3.ReferenceBuilding;
using CyvaNo.Supplement3.ThermalZone;
using CyvaNo.Tables;
using TorlaFen;
using ControlOfHeating = GG18599DataModel.Tables.General.ControlOfHeating;

namespace AlveRel
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class Supplement3DataMapping : IAlveRel
    {
        private Supplement3Project ivSupplement3Project;
        private DIN18599Building ivDin18599Building;
        private float ivSizeToMinimumDemand;

        /// <summary>
        /// Maps a finished calculation of pBuilding into a new Supplement3Project. Returns null
        /// when there is no result set or no iteration has run. Any exception inside, including a
        /// null pBuilding, is replaced by an OutputTemplateException, so the inner exception and
        /// stack trace are lost.
        /// </summary>
        public Supplement3Project TransferdataFromDIN18599Building(DIN18599Building pBuilding) {
            try
            {
                // A fresh project is built on every call, so nothing carries over from an earlier
                // transfer. Building and Utilization are created up front so the transfer steps
                // can write into them directly.
                ivSupplement3Project = new Supplement3Project {Building = new Building {Utilization = new Utilization()}};
                ivDin18599Building = pBuilding;
                // A missing result set means no calculation exists, so there is nothing to report.
                if (ivDin18599Building.ResultsParameterBuilding == null) {return null;}
                // Fewer than one iteration means the calculation never completed. Values from it
                // would be meaningless, so null is returned instead of a partial report.
                if (ivDin18599Building.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1) {return null;}
                ivSupplement3Project.DoVisibilitiesCheck();
                // Order matters here. The general part and table values are filled before the zone
                // parts, and all data is in place before the final calculate-and-validate call
                // runs over it.
                transferGeneralPart(ivSupplement3Project.Building);
                fillTableValues();
                transferConditionedZonePart(ivSupplement3Project.Building);
                transferThermalZonePart();
                getParametersForEnergytransferAndDemand();
                // Runs last so that the checks see the fully populated model.
                ivSupplement3Project.CalculateValuesAndValidateValues(true);
                return ivSupplement3Project;
            }
            catch {throw new OutputTemplateException("Error while Transferring data");}

        }
    }
}
