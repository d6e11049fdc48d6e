using System;
using DIN18599DataModel.P0GeneralModel;
using CyvaNo;


namespace PelviTix
{
    /// <summary>
    /// Doing the transfer of the input and result data from DIN18599DataModel to Supplement3DataModel
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {

        Supplement3Project sfSupp3Project;
        DIN18599Building inbuilding;
        float auxValue;
        #region public access methods

        ///<summary>
        ///Transferring the input and results data from different bc-files to the SOLRETEC data scheme
        ///The transfer of the input and result data from DIN18599DataModel to Supplement3DataModel
        ///</summary> 
        public Supplement3Project TransferdataFromDIN18599Building(DIN18599Building pBuilding)
        {
            try
            {
                // A fresh project is built on every call, so results from an earlier building
                // never carry over into this one.
                sfSupp3Project = new Supplement3Project
                {
                    Building = new Building
                    {
                        Utilization = new Utilization()
                    }

                };

                inbuilding = pBuilding;
                // Returns null when no results exist or the calculation never iterated, so callers
                // must treat null as "nothing calculated" rather than as a failure.
                if (inbuilding.ResultsParameterBuilding == null ||
                    inbuilding.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1)
                    return null;


                sfSupp3Project.DoVisibilitiesCheck();
                transfProjectData(sfSupp3Project.Building);
                transfBuildingData();
                transfBuildingCalculatedData(sfSupp3Project.Building);
                // This overload takes no argument and is a separate step from the one above; both
                // must run before the zone data and the final validation.
                transfBuildingCalculatedData();
                transfZoneCalculatedData();
                // Derived values are only computed once every transfer step has filled the model.
                sfSupp3Project.CalculateValuesAndValidateValues(true);

                return sfSupp3Project;
            }
            catch (Exception e)
            {
                // Any failure, including a null pBuilding, reaches the COM caller as a
                // DataMappingException carrying the original error.
                throw new DataMappingException("Error while Transferring data", e);
            }
        }
        #endregion
    }
}
