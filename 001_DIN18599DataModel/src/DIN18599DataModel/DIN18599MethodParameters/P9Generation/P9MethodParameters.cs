using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using BeldeRen;
using DIN18599DataModel;

namespace DIN18599DataModel.DIN18599MethodParameters.P9Generation
{
	/// <summary>Class containing all the components 
	/// </summary>
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	public class P9MethodParameters:IP9MethodParameters
	{
		/// <summary>Reference to the data table for the calculation
        /// </summary>
        private DataTablesAndStructures theCurrentDataTable;

        /// <summary>Constructor
        /// </summary>
        public P9MethodParameters() {
        }

        /// <summary>Returns the type of electricity producing device (always the default type 0)
        /// </summary>
        internal short GetTypeOfElectricityProducer(MethodParameters para, DataTablesAndStructures dataTable) {
            // Always returns type 0; neither parameter is read.
            short electricityProducerType = 0;
            return electricityProducerType;
        }

        /// <summary>
        /// Sets the DataTableObject
        /// </summary>
        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData) {
            this.theCurrentDataTable = pData;
        }

         /// <summary>Getter for the size efficiency age factor
         /// </summary>
         /// <param name="pType"> Type of electricity producer</param>
         /// <param name="pYear"> Baujahr in JJJJ, year in YYYY</param>
         /// <returns> The size efficiency age factor pK_p,k</returns>
        public float GetKpK_2016(short pType, int pYear) {
            // Only two age classes exist here: a build year of 2017 or later selects column 1,
            // anything earlier selects column 0.
            short age = (short)((pYear >= 2017)?1:0);
            // A type beyond the table rows returns -1 as a marker value instead of throwing; a
            // negative type is not caught by this check.
            if (pType < this.theCurrentDataTable.m_Part9_K_pk_age.GetLength(0)) {
                return this.theCurrentDataTable.m_Part9_K_pk_age[pType][age];
            } else {
                return -1.0f;
            }
        }

         /// <summary>Getter for the size efficiency age factor
         /// </summary>
         /// <param name="pType"> Type of electricity producer</param>
         /// <param name="pYear"> Baujahr in JJJJ, year in YYYY</param>
         /// <returns> The size efficiency age factor pK_p,k</returns>
        public float GetKpK_2024(short pType, int pYear) {
            // Three age classes, with no range check on the type: before 2017 gives column 0, 2017
            // to 2021 gives column 1, and 2022 or later gives column 2.
            if (pYear < 2017) { return this.theCurrentDataTable.m_Part9_K_pk_age[pType][0]; } 
            else if (pYear < 2022) { return this.theCurrentDataTable.m_Part9_K_pk_age[pType][1]; } 
            else { return this.theCurrentDataTable.m_Part9_K_pk_age[pType][2]; }
        }
        
        /// <summary>Gets the standard value for the efficiency factor in case the battery is no 
        /// standard battery
        /// </summary>
        public float GetStandardEtaBatt(bool pbStandard, float fEta_Batt_design, short enumBatteryType) {
            if (pbStandard) {
                // For a standard battery the efficiency comes from column 1 of the battery table
                // row for this type, and the design value is ignored.
                return this.theCurrentDataTable.m_Part9_Battery[enumBatteryType][1];
            }else{
                return fEta_Batt_design;
            }
        }

        /// <summary>Returns the daily operating time du to heat demand for electricity generation
        /// </summary>
        public float Get_td_HP(short enumHeatPumpUse) {
            return this.theCurrentDataTable.m_Part9_t_d_HP[enumHeatPumpUse];
        }

        /// <summary>Returns the daily operating time du to heat demand for electricity generation
        /// </summary>
        public float Get_td_ESP(short enumESPUse) {
            return this.theCurrentDataTable.m_Part9_t_d_ESP[enumESPUse];    
        }

        /// <summary>Returns the discharge time of batteries (GUI Indicator time period)
        /// </summary>
        public float Get_tDis(short enumBatteryType) {
            // Column 2 of the same battery table row holds the discharge time.
            return this.theCurrentDataTable.m_Part9_Battery[enumBatteryType][2];
        }

        /// <summary>Returns the partload factor for a Fuel Cell respective the difference in electrical and total power pB_grenz
        /// </summary>
        /// <param name="fDiff"> Difference in electrical and total power pB
        /// </param>
        public float GetFuelCell_fGrenz(float fDiff) {
            // Step function of the power difference: zero or less gives 1.0, up to 5 gives 0.95,
            // up to 10 gives 0.90 and anything above gives 0.86; for example a difference of 7
            // returns 0.90.
            if (fDiff <= 0.0f) {
                return 1.0f;
            } else if (fDiff <= 5.0f) {
                return 0.95f;
            } else if (fDiff <= 10.0f) {
                return 0.90f;
            } else {
                return 0.86f;
            }
        }

    }
}
