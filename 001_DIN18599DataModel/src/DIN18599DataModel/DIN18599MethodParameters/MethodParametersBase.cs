using System;
using System.CodeDom;
using System.Runtime.InteropServices;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;
using DIN18599DataModel.DIN18599MethodParameters.P4Lighting;
using DIN18599DataModel.DIN18599MethodParameters.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599MethodParameters.P6Ventilation;
using DIN18599DataModel.DIN18599MethodParameters.P7Cooling;
using DIN18599DataModel.DIN18599MethodParameters.P9Generation;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.DIN18599MethodParameters.EnEV09;
using DIN18599DataModel.P10BoundaryConditions;

namespace DIN18599DataModel.DIN18599MethodParameters {
    /// <summary>
    /// Summary description for MethodParametersBase.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class MethodParameters: IDIN18599MethodParameters
    {
        #region "protected and internal (friend) only variables"
        /// <summary>GetCurrentlySelectedDataTablesAndStructures
        /// </summary>
        protected internal DataTablesAndStructures theCurrentDataTable;
        /// <summary>Reference to the additional Interfaces
        /// </summary>
        protected internal AdditionalInterfaces theCalculatorsAndAdditionalInterfaces;
        #endregion
        #region "Private only variables"
        /// <summary>Saves the old climate data values
        /// </summary>
        private float[] tempPart5TemperatureClasses;
        /// <summary>Saves the old climate data values
        /// </summary>
        private float[][] tempFn_M_HG_PART5_Theta_i_I_i_VF_Norm;
        /// <summary>Saves the old climate data values
        /// </summary>
        private float[][] tempFn_M_HG_PART5_Theta_i_I_i_FF_FG_Norm;
        #endregion
        /// <summary>Normal constructor
        /// </summary>
        public MethodParameters() {
        }
        /// <summary>Constructor
        /// </summary>
        /// <param name="pCalculatorsAndAdditionalInterfaces"></param>
        public MethodParameters(AdditionalInterfaces pCalculatorsAndAdditionalInterfaces) {
            // Only this constructor creates the part parameter objects; an instance built with the
            // parameterless constructor has no AdditionalInterfaces, so every getter and
            // SetDataBaseobject would throw a NullReferenceException on it.
            this.theCalculatorsAndAdditionalInterfaces = pCalculatorsAndAdditionalInterfaces;
            this.theCalculatorsAndAdditionalInterfaces.theP1MethodParameters = new P1MethodParameters();
            // P2, P3, P4, P7 and P10 get the shared AdditionalInterfaces so they can reach each
            // other's parameters; P1, P58, P6, P9 and EnEV09 are built without it.
            this.theCalculatorsAndAdditionalInterfaces.theP2MethodParameters = new P2MethodParameters(this.theCalculatorsAndAdditionalInterfaces);
            this.theCalculatorsAndAdditionalInterfaces.theP3MethodParameters = new P3MethodParameters(this.theCalculatorsAndAdditionalInterfaces);
            this.theCalculatorsAndAdditionalInterfaces.theP4MethodParameters = new P4MethodParameters(this.theCalculatorsAndAdditionalInterfaces);
            this.theCalculatorsAndAdditionalInterfaces.theP58MethodParameters = new P58MethodParameters();
            this.theCalculatorsAndAdditionalInterfaces.theP6MethodParameters = new P6MethodParameters();
            this.theCalculatorsAndAdditionalInterfaces.theP7MethodParameters = new P7MethodParameters(this.theCalculatorsAndAdditionalInterfaces);
            this.theCalculatorsAndAdditionalInterfaces.theP9MethodParameters = new P9MethodParameters();
            this.theCalculatorsAndAdditionalInterfaces.theP10MethodParameters = new P10MethodParameters(this.theCalculatorsAndAdditionalInterfaces);
            this.theCalculatorsAndAdditionalInterfaces.theEnEV09MethodParameters = new EnEV09MethodParameters();
        }
        /// <summary>GetCurrentlySelectedDataTablesAndStructures
        /// </summary>
        public DataTablesAndStructures CurrentlySelectedDataTablesAndStructures
        {
            get { return theCurrentDataTable; }
        }
        /// <summary>
        /// Sets the DataBaseObject
        /// </summary>
        public void SetDataBaseobject(DataTablesAndStructures theDataBaseObject) {
            // The data table is stored here and then pushed into every part object, so all parts
            // read from the same table; call this before any getter that reads table values, or
            // those parts still hold no table.
            theCurrentDataTable = theDataBaseObject;
            this.theCalculatorsAndAdditionalInterfaces.theP1MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP2MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP3MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP4MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP58MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP6MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP7MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP9MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theP10MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
            this.theCalculatorsAndAdditionalInterfaces.theEnEV09MethodParameters.SetDataTablesAndStructuresObject(theCurrentDataTable);
        }
        /// <summary>Method for access to the EnEV 09 method parameters
        /// </summary>
        public EnEV09MethodParameters GetEnEV09MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theEnEV09MethodParameters;
        }
        /// <summary>Method for access to the method parameters of excel sheet P1 Navigator
        /// </summary>
        public P1MethodParameters GetP1MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP1MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P2 Heating/Cooling
        /// </summary>
        public P2MethodParameters GetP2MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP2MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P3 Air conditioning
        /// </summary>
        public P3MethodParameters GetP3MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP3MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P4 Lighting
        /// </summary>
        public P4MethodParameters GetP4MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP4MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P58 Heating, DHW and other Systems
        /// </summary>
        public P58MethodParameters GetP58MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP58MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P6 Ventilation
        /// </summary>
        public P6MethodParameters GetP6MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP6MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P7 Air Conditioning
        /// </summary>
        public P7MethodParameters GetP7MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP7MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P9 Generation
        /// </summary>
        public P9MethodParameters GetP9MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP9MethodParameters;
        }
        /// <summary>
        /// Method for access to the method parameters of excel sheet P10 Boundary Conditions
        /// </summary>
        public P10MethodParameters GetP10MethodParameters() {
            return this.theCalculatorsAndAdditionalInterfaces.theP10MethodParameters;
        }
		/// <summary>
		/// Pass-through hook: the base class returns the given factor unchanged, and a derived
		/// class can override it to supply a different primary energy factor for electricity.
		/// </summary>
		public virtual float GetCurrentPrimaryEnergyFactorForElectricity(float pValue)
		{
			return pValue;
		}
		/// <summary>Replaces the temperature dependent hour per month values ractually used for the calculation of the heat pump
        /// energy consumption. This can happen if special climatic data is used for one hp , instead of the normal climatic
        /// data used for the whole building.
        /// </summary>
        /// <param name="ClimaticZoneHeatpump"> Reference to the data container with the climatic data values 
        /// to be used for the heat pump calculation instead of the normal one</param>
        public void SetHeatPumpClimateDataObject(P10ClimaticZoneHeatPumpData ClimaticZoneHeatpump)
        {
            // A null argument leaves the building climate data in place, so a heat pump without
            // its own climate zone is calculated with the normal data.
            if (ClimaticZoneHeatpump!=null) {
                // The building values are saved only on the first swap; a second call before Unset
                // must not overwrite the saved originals with the heat pump data that is already
                // in place.
                if (this.tempPart5TemperatureClasses == null) {
                    this.tempPart5TemperatureClasses = this.CurrentlySelectedDataTablesAndStructures.m_Part5_theta_e_1k;
                    this.tempFn_M_HG_PART5_Theta_i_I_i_VF_Norm = this.CurrentlySelectedDataTablesAndStructures.m_Part5_n_theta_1k;
                    this.tempFn_M_HG_PART5_Theta_i_I_i_FF_FG_Norm = this.CurrentlySelectedDataTablesAndStructures.m_Part5_n_theta_Classes;
                }
                // Only the array references are swapped into the shared table, so every
                // calculation that reads these three fields sees the heat pump climate until
                // UnsetHeatPumpClimateDataObject is called.
                this.CurrentlySelectedDataTablesAndStructures.m_Part5_theta_e_1k = ClimaticZoneHeatpump.Temperatures;
                this.CurrentlySelectedDataTablesAndStructures.m_Part5_n_theta_1k = ClimaticZoneHeatpump.HoursPerMonthAndTemperature;
                this.CurrentlySelectedDataTablesAndStructures.m_Part5_n_theta_Classes = ClimaticZoneHeatpump.HoursPerMonthAndTemperatureClass;
            }
        }

        /// <summary>Restores the climate data values saved before the heat pump climate data was set
        /// </summary>
        public void UnsetHeatPumpClimateDataObject()
        {
            // The saved values are cleared after restoring, and the guard tests only the first saved
            // field, so Unset without a prior Set does nothing and a repeated Unset does nothing
            // as well.
            if (this.tempPart5TemperatureClasses != null) {
                this.CurrentlySelectedDataTablesAndStructures.m_Part5_theta_e_1k = this.tempPart5TemperatureClasses;
                this.CurrentlySelectedDataTablesAndStructures.m_Part5_n_theta_1k = this.tempFn_M_HG_PART5_Theta_i_I_i_VF_Norm;
                this.CurrentlySelectedDataTablesAndStructures.m_Part5_n_theta_Classes = this.tempFn_M_HG_PART5_Theta_i_I_i_FF_FG_Norm;
                this.tempPart5TemperatureClasses = null;
                this.tempFn_M_HG_PART5_Theta_i_I_i_VF_Norm = null;
                this.tempFn_M_HG_PART5_Theta_i_I_i_FF_FG_Norm = null;
            }
        }

        /// <summary> Method for one dimensional dynamic float array instanciating
        /// </summary>		
        /// <param name="Dim1">Size of 1. Dimension</param>        
        public static float[][] InitJaggedArry(int Dim1, int Dim2)
        {
            // Builds a Dim1 by Dim2 jagged float array with every row allocated, so indexing
            // [i][j] never meets a null row; all elements start at 0.
            float[][] temp = new float[Dim1][];
            for (int i = 0; i < Dim1; i++) {
                temp[i] = new float[Dim2];
            }
            return temp;
        }
		
		/// <summary> Method for one dimensional dynamic s2DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s2DPoint[][] InitJaggedArry_s2DPoint(int Dim1, int Dim2)
		{
			// The inner loops assign a new s2DPoint to each element, which for a struct only
			// writes the default value of zero coordinates.
			s2DPoint[][] temp = new s2DPoint[Dim1][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s2DPoint[Dim2];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s2DPoint();
				}
			}
			return temp;
		}

		/// <summary> Method for one dimensional dynamic s20DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s20DPoint[][] InitJaggedArry_s20DPoint(int Dim1, int Dim2)
		{
			s20DPoint[][] temp = new s20DPoint[Dim1][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s20DPoint[Dim2];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s20DPoint();
				}
			}
			return temp;
		}

		/// <summary> Method for one dimensional dynamic s21DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s21DPoint[][] InitJaggedArry_s21DPoint(int Dim1, int Dim2)
		{
			s21DPoint[][] temp = new s21DPoint[Dim1][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s21DPoint[Dim2];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s21DPoint();
				}
			}
			return temp;
		}

		/// <summary> Method for one dimensional dynamic s22DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s22DPoint[][] InitJaggedArry_s22DPoint(int Dim1, int Dim2)
		{
			s22DPoint[][] temp = new s22DPoint[Dim1][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s22DPoint[Dim2];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s22DPoint();
				}
			}
			return temp;
		}

        /// <summary> Method for two dimensional dynamic float array instanciating
        /// </summary>		
        /// <param name="Dim1">Size of 1. Dimension</param>        
        public static float[][][] InitJaggedArry(int Dim1, int Dim2, int Dim3)
        {
            // Builds a fully allocated Dim1 by Dim2 by Dim3 jagged float array; for example (2, 3,
            // 4) gives 2 * 3 = 6 inner arrays of 4 floats each.
            float[][][] temp = new float[Dim1][][];
            for (int i = 0; i < Dim1; i++) {
                temp[i] = new float[Dim2][];
                for (int j = 0; j < Dim2; j++) {
                    temp[i][j] = new float[Dim3];
                }
            }
            return temp;
        }

        /// <summary> Method for two dimensional dynamic int array instanciating
        /// </summary>		
        /// <param name="Dim1">Size of 1. Dimension</param>        
        public static int[][][] InitJaggedArry_Int(int Dim1, int Dim2, int Dim3)
        {
            // Same layout as the three level float version, but for int.
            int[][][] temp = new int[Dim1][][];
            for (int i = 0; i < Dim1; i++) {
                temp[i] = new int[Dim2][];
                for (int j = 0; j < Dim2; j++) {
                    temp[i][j] = new int[Dim3];
                }
            }
            return temp;
        }

		/// <summary> Method for two dimensional dynamic s20DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s20DPoint[][][] InitJaggedArry_s20DPoint(int Dim1, int Dim2, int Dim3)
		{
			s20DPoint[][][] temp = new s20DPoint[Dim1][][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s20DPoint[Dim2][];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s20DPoint[Dim3];
					for (int k = 0; k < Dim3; k++) {
						temp[i][j][k] = new s20DPoint();
					}
				}
			}
			return temp;
		}

        /// <summary> Method for three dimensional dynamic float array instanciating
        /// </summary>		
        /// <param name="Dim1">Size of 1. Dimension</param>        
        public static float[][][][] InitJaggedArry(int Dim1, int Dim2, int Dim3, int Dim4)
		{
            float[][][][] temp = new float[Dim1][][][];
            for (int i = 0; i < Dim1; i++) {
                temp[i] = new float[Dim2][][];
                for (int j = 0; j < Dim2; j++) {
                    temp[i][j] = new float[Dim3][];
                    for (int k = 0; k < Dim3; k++) {
                        temp[i][j][k] = new float[Dim4];
                    }
                }
            }
            return temp;
		}

		/// <summary> Method for three dimensional dynamic s2DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s2DPoint[][][][] InitJaggedArry_s2DPoint(int Dim1, int Dim2, int Dim3, int Dim4)
		{
			s2DPoint[][][][] temp = new s2DPoint[Dim1][][][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s2DPoint[Dim2][][];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s2DPoint[Dim3][];
					for (int k = 0; k < Dim3; k++) {
						temp[i][j][k] = new s2DPoint[Dim4];
						for (int l = 0; l < Dim4; l++) {
							temp[i][j][k][l] = new s2DPoint();
						}
					}
				}
			}
			return temp;
		}

		/// <summary> Method for three dimensional dynamic s20DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s20DPoint[][][][] InitJaggedArry_s20DPoint(int Dim1, int Dim2, int Dim3, int Dim4)
		{
			s20DPoint[][][][] temp = new s20DPoint[Dim1][][][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s20DPoint[Dim2][][];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s20DPoint[Dim3][];
					for (int k = 0; k < Dim3; k++) {
						temp[i][j][k] = new s20DPoint[Dim4];
						for (int l = 0; l < Dim4; l++) {
							temp[i][j][k][l] = new s20DPoint();
						}
					}
				}
			}
			return temp;
		}

		/// <summary> Method for three dimensional dynamic s21DPoint array instanciating
		/// </summary>		
		/// <param name="Dim1">Size of 1. Dimension</param>        
		public static s21DPoint[][][][] InitJaggedArry_s21DPoint(int Dim1, int Dim2, int Dim3, int Dim4)
		{
			s21DPoint[][][][] temp = new s21DPoint[Dim1][][][];
			for (int i = 0; i < Dim1; i++) {
				temp[i] = new s21DPoint[Dim2][][];
				for (int j = 0; j < Dim2; j++) {
					temp[i][j] = new s21DPoint[Dim3][];
					for (int k = 0; k < Dim3; k++) {
						temp[i][j][k] = new s21DPoint[Dim4];
						for (int l = 0; l < Dim4; l++) {
							temp[i][j][k][l] = new s21DPoint();
						}
					}
				}
			}
			return temp;
		}
		        
        /// <summary> Method for four dimensional dynamic float array instanciating
        /// </summary>		
        /// <param name="Dim1">Size of 1. Dimension</param>        
        public static float[][][][][] InitJaggedArry(int Dim1, int Dim2, int Dim3, int Dim4, int Dim5)
		{
            // Builds a five level jagged float array; the number of inner arrays is the product of
            // the first four dimensions, so memory use grows quickly with large sizes.
            float[][][][][] temp = new float[Dim1][][][][];
            for (int i = 0; i < Dim1; i++) {
                temp[i] = new float[Dim2][][][];
                for (int j = 0; j < Dim2; j++) {
                    temp[i][j] = new float[Dim3][][];
                    for (int k = 0; k < Dim3; k++) {
                        temp[i][j][k] = new float[Dim4][];
                        for (int l = 0; l < Dim4; l++) {
                            temp[i][j][k][l] = new float[Dim5];
                        }
                    }
                }
            }
            return temp;
		}

        /// <summary>Method which accomplishes all tasks which are necessary after the data base structures have changed
        /// (Single changes, import of part of the dataysystem of import of an entire data system)
        /// </summary>
        public virtual void UpdateDataModelAfterChangeInDataBaseEdition(DIN18599Building pBuilding) {
            // Relinks the energy sources, user profiles, approximate DHW demands and climate data
            // of the building to the objects of the current database edition.
            theCalculatorsAndAdditionalInterfaces.theP1MethodParameters.UpdateReferencesEnergySources(pBuilding);
            theCalculatorsAndAdditionalInterfaces.theP10MethodParameters.UpdateReferencesUserProfiles(pBuilding);
            theCalculatorsAndAdditionalInterfaces.theP10MethodParameters.UpdateReferencesApproxDHWDemands(pBuilding);
            theCalculatorsAndAdditionalInterfaces.theP10MethodParameters.UpdateReferencesClimateData(pBuilding);
        }

        /// <summary>Method which checks the datamodels IDs and fills the proper references if these are not
        /// set already. Should only be necessitated if the model is loaded from file and not created by a GUI app.
        /// </summary>
        public virtual void CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(DIN18599Building pBuilding) {
            // Only references that are still null and that carry a non-empty ID are filled;
            // objects that are already linked are left untouched.
            foreach (P0Zone currentZone in pBuilding.Zones.Values) {
                if (currentZone.BoundaryCondition.UserProfile==null && currentZone.BoundaryCondition.strUserProfileID!=null && currentZone.BoundaryCondition.strUserProfileID!="") {
                    currentZone.BoundaryCondition.UserProfile = theCalculatorsAndAdditionalInterfaces.theP10MethodParameters.GetStandardUserProfile(currentZone.BoundaryCondition.strUserProfileID);
                }
                // The DHW demand list of every zone is scanned as well, whether or not the zone's
                // user profile was just resolved.
                foreach (P10DHWDemand currentDHW in currentZone.BoundaryCondition.alDHWDemand) {
                    if (currentDHW.ApproxDHWDemand==null && currentDHW.strApproxDHWDemandID!=null && currentDHW.strApproxDHWDemandID!="") {
                        currentDHW.ApproxDHWDemand = theCalculatorsAndAdditionalInterfaces.theP10MethodParameters.GetStandardApproximateDHWDemand(currentDHW.strApproxDHWDemandID);
                    }
                }
            }
        }

        /// <summary>Calls the methods to update the building datamodel after a change in the database happend or the database
        /// was completly replaced by another one.
        /// </summary>
        public virtual void CheckUpdatedMasterDataFromDataBaseAfterDeserialization(DIN18599Building pBuilding) {
            // Order matters: objects are first looked up from their stored IDs, then all
            // references are refreshed against the current database.
            this.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(pBuilding);
            this.UpdateDataModelAfterChangeInDataBaseEdition(pBuilding);
        }
    }

    /// <summary>Data structure representing a simple 2 dimensional point
    /// </summary>
    [ComVisible(true)]
    [Serializable()]
    public struct s2DPoint {
        /// <summary>Corresponds to the x coordinate
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public float fx;
        /// <summary>Corresponds to the y coordinate
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public float fy;
        /// <summary>Constructor
        /// </summary>
        public s2DPoint(float px, float py) {
            this.fx = px;
            this.fy = py;
        }
    }

    /// <summary>Data structure representing a point for the table in P4
    /// </summary>
    [ComVisible(true)]
    [Serializable()]
    public struct sP4p_j_lx {
        /// <summary>ID
        /// </summary>
        public string strId;
        /// <summary>Before evg etc.
        /// </summary>
        public float fEVG;
        /// <summary>Before evg etc.
        /// </summary>
        public float fVVG;
        /// <summary>Before evg etc.
        /// </summary>
        public float fKVG;
        /// <summary>Constructor
        /// </summary>
        public sP4p_j_lx(string pID, float pEVG, float pVVG, float pKVG) {
            this.strId = pID;
            this.fEVG = pEVG;
            this.fVVG = pVVG;
            this.fKVG = pKVG;
        }
    }
}
