using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{
	/// <summary>
	/// Userprofiles for every type of used room. Profiles are ObjectIDs = Name. 
	/// </summary>
	[Serializable , ClassInterface(ClassInterfaceType.AutoDual) , ComVisible(true)]
	public class P10UserProfile:P0BaseClass, ISerializable, ICloneable
	{
		/// <summary>
		/// The current serialization version, written by GetObjectData; raise it whenever a field
		/// is added and gate the new read on it.
		/// </summary>
		private int m_SerVersionP10UserProfile = 49971;
		private float m_fBegin_nutz_d;
		private float m_fEnd_nutz_d;
		private float m_ft_nutz_d;
		private float m_fd_nutz_a;
		private float m_ft_day;
		private float m_ft_night;
		private float m_fBegin_v_op_d;
		private float m_fEnd_v_op_d;
		private float m_ft_v_op_d;
		private float m_fd_op_a;
		private float m_fBegin_h_op_d;
		private float m_fEnd_h_op_d;
		private float m_ft_h_op_d;
		private short m_enumPossibleConditioning;
		/// <summary>
		/// 21 and 24 are the defaults only for the parameterless and ID/name constructors; every
		/// other path overwrites them.
		/// </summary>
		private float m_ftheta_i_h_setpoint = 21; // Default value
		private float m_ftheta_i_c_setpoint = 24; // Default value
		private float m_ftheta_i_h_min;
		private float m_ftheta_i_c_max;
		private float m_ftheta_i_c_max_Alternative;
		private float m_fdelta_theta_i_NA;
		private short m_enumHumidificationRequirement;
		private float m_fV_dot_a;
		private short m_enumMinimumExternalAirFlowCouldBeBasedOn;
		private float m_fV_dot_a_people;
		private float m_fV_dot_a_area;
		private float m_fV_dot_a_area_Alternative;
		private float m_fV_dot_a_mech_min_experience;
		private float m_fV_dot_a_mech_max_experience;
		private float m_fV_dot_a_mech_min_onlyAir_experience;
		private float m_fV_dot_a_mech_max_onlyAir_experience;
		private float m_fE_m;
		private float m_fE_m_Alternative;
		private float m_fh_Ne;
		private float m_fk_A;
		private float m_fC_A_m;
		private float m_fk;
		private float m_fF_t_n;
		private float m_fq_I_p;
		private float m_fq_I_fac;
		private P10PeopleDensityAndInternalGains m_OccupancyDensityLow = new P10PeopleDensityAndInternalGains();
		private P10PeopleDensityAndInternalGains m_OccupancyDensityMedium = new P10PeopleDensityAndInternalGains();
		private P10PeopleDensityAndInternalGains m_OccupancyDensityHigh = new P10PeopleDensityAndInternalGains();
		private float m_fFullOperatingHoursPeople;
		private float m_fFullOperatingHoursFacilities;
		private float m_fF_v;
		private float m_fk_2;
		private short m_sCharacteristic_Value_Table_for_P7;
		private float m_fq_I_fac_Alternative;
		/// <summary>
		/// True only for the parameterless and ID/name constructors; the short overloads set false
		/// and old streams load true.
		/// </summary>
		private bool m_bNonResidential = true;
		private float m_fa_TB;
		private float m_fq_w_b;
		private float m_fn_nutz;
		private float m_fn_nutz_demand_depending;
		private float m_fn_mech;
		private float m_fn_mech_demand_depending;
		private bool m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse;

		private int m_iReferenceCount;
		private bool m_bStandardProfile;
		private short m_enumPossibleModeDemandControlledVentilation;
		private float m_fV_dot_a_Geb;
		private float m_fC_RLT;
		private float m_fF_RLT;
		/// <summary>
		/// Four entries, read and written as a whole array with no length check on replacement.
		/// </summary>
		private float[] m_DeltaTheta_EMS =                new float[4];
		private float[] m_f_adapt =                new float[] { 1, 1, 1, 1 };
		private float m_fq_el_b;
		private float m_fk_VB;

		/// <summary>
		/// clone object, redefined virtual implementation
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			// Goes through the copy constructor, so it shares its rules on what is copied by
			// reference.
			return new P10UserProfile(this);
		}


		/// <summary>
		/// Constructor standard.
		/// </summary>
		public P10UserProfile()
		{
		}


		/// <summary>
		/// Constructor for search in database for probs with ID.
		/// </summary>
		/// <param name="pID">The object ID of the userprofile.</param>
		/// <param name="pName">The name of the userprofile.</param>
		public P10UserProfile(string pID,string pName)
		{
			// No derived enums are computed and the standard flag stays false even for a standard
			// ID, since this constructor only sets fields without calling CheckIfStandardProfile.
			m_strObjectID = pID;
			m_strName = pName;

			m_iReferenceCount = 0;

		}


		/// <summary>
		/// Minimum constructor for userprofile.
		/// </summary>
		/// <param name="pObjectID">The object ID of the userprofile.</param>
		/// <param name="pName">The name of the userprofile.</param>
		/// <param name="pBegin_nutz_d">The begin date of the days of usage.</param>
		/// <param name="pEnd_nutz_d">The end date of the days of usage.</param>
		/// <param name="pt_nutz_d">The usage factor of the days of usage.</param>
		/// <param name="pd_nutz_a">The days of usage.</param>
		/// <param name="pt_day">The usage factor of the day.</param>
		/// <param name="pt_night">The usage factor of the night.</param>
		/// <param name="pBegin_v_op_d">The begin date of the days of fan operation.</param>
		/// <param name="pEnd_v_op_d">The end date of the days of fan operation.</param>
		/// <param name="pt_v_op_d">The usage factor of the days of fan operation.</param>
		/// <param name="pd_op_a">The days of fan operation.</param>
		/// <param name="pBegin_h_op_d"> The begin date of the days of heating/cooling operation.</param>
		/// <param name="pEnd_h_op_d"> The end date of the days of heating/cooling operation.</param>
		/// <param name="pt_h_op_d"> The usage factor of the days of heating/cooling operation.</param>
		/// <param name="ptheta_i_h_setpoint">The interior air temperature setpoint for heating operation (no special heating operation).</param>
		/// <param name="ptheta_i_c_setpoint">The interior air temperature setpoint for cooling operation.</param>
		/// <param name="ptheta_i_h_min">The minimum interior air temperature for heating operation (special heating operation).</param>
		/// <param name="ptheta_i_c_max">The maximum interior air temperature for cooling operation.</param>
		/// <param name="pdelta_theta_i_NA">The cooling limit temperature difference for special cooling operation.</param>
		/// <param name="pType_humidification_req">The requirements of humidification.</param>
		/// <param name="pV_dot_a_people">The volume flow of external air per person.</param>
		/// <param name="pV_dot_a_area">The volume flow of external air per occupied room area.</param>
		/// <param name="pV_dot_a_area_Alternative">Alternative volume flow of external air per occupied room area.</param>
		/// <param name="pV_dot_a_mech_min_experience">The range for the design volume flow of external air for mechanical ventilation (minimum).</param>
		/// <param name="pV_dot_a_mech_max_experience">The range for the design volume flow of external air for mechanical ventilation (maximum).</param>
		/// <param name="pV_dot_a_mech_min_onlyAir_experience">The range for the design volume flow of external air for mechanical ventilation for only Air Systems (minimum).</param>
		/// <param name="pV_dot_a_mech_max_onlyAir_experience">The range for the design volume flow of external air for mechanical ventilation for only Air Systems (maximum).</param>
		/// <param name="pE_m">The annual electrical energy required in the specified application (electrical final energy demand).</param>
		/// <param name="pE_m_Alternative">The alternative annual electrical energy required in the specified application (electrical final energy demand).</param>
		/// <param name="ph_Ne">The room height.</param>
		/// <param name="pk_A">The additional cooling load factor.</param>
		/// <param name="pC_A_m">The thermal storage capacity per unit floor area / per m²</param>
		/// <param name="pk">The extend of the shading system.</param>
		/// <param name="pF_t_n">The building substance averaging factor above the raised floor / ceiling.</param>
		/// <param name="pOccupancyDensityLow">The low level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pOccupancyDensityMedium">The medium level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pOccupancyDensityHigh">The high level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pFullOperatingHoursPeople">The full operating hours people per day.</param>
		/// <param name="pFullOperatingHoursFacilities">The full operating hours machines / building services per day.</param>
		/// <param name="pF_v">The operating factor of ventilation.</param>
		/// <param name="pk_2">The efficiency of air recirculation.</param>
		/// <param name="pCharacteristic_Value_Table_for_P7">The enum for orientation / inclination</param>
		/// <param name="pV_dot_a">The volume flow of external air.</param>
		/// <param name="pq_I_p">The internal heat gain due to people.</param>
		/// <param name="pq_I_fac">The internal heat gain due to machines / building services.</param>
		/// <param name="ptheta_i_c_max_Alternative">The alternative upper limit temperature for cooling operation for metalworking rooms (big machines).</param>
		/// <param name="pq_I_fac_Alternative">alternative internal heat gain due to machines / building services / lighting</param>
		public P10UserProfile(string pObjectID,
							  string pName,
							  float pBegin_nutz_d,
							  float pEnd_nutz_d,
							  float pt_nutz_d,
							  float pd_nutz_a,
							  float pt_day,
							  float pt_night,
							  float pBegin_v_op_d,
							  float pEnd_v_op_d,
							  float pt_v_op_d,
							  float pd_op_a,
							  float pBegin_h_op_d,
							  float pEnd_h_op_d,
							  float pt_h_op_d,
							  float ptheta_i_h_setpoint,
							  float ptheta_i_c_setpoint,
							  float ptheta_i_h_min,
							  float ptheta_i_c_max,
							  float pdelta_theta_i_NA,
							  string pType_humidification_req,
							  float pV_dot_a_people,
							  float pV_dot_a_area,
							  float pV_dot_a_area_Alternative,
							  float pV_dot_a_mech_min_experience,
							  float pV_dot_a_mech_max_experience,
							  float pV_dot_a_mech_min_onlyAir_experience,
							  float pV_dot_a_mech_max_onlyAir_experience,
							  float pE_m,
							  float pE_m_Alternative,
							  float ph_Ne,
							  float pk_A,
							  float pC_A_m,
							  float pk,
							  float pF_t_n,
							  P10PeopleDensityAndInternalGains pOccupancyDensityLow,
							  P10PeopleDensityAndInternalGains pOccupancyDensityMedium,
							  P10PeopleDensityAndInternalGains pOccupancyDensityHigh,
							  float pFullOperatingHoursPeople,
							  float pFullOperatingHoursFacilities,
							  float pF_v,
							  float pk_2,
							  short pCharacteristic_Value_Table_for_P7,
							  float pV_dot_a,
							  float pq_I_p,
							  float pq_I_fac,
							  float ptheta_i_c_max_Alternative,
							  float pq_I_fac_Alternative)
		{
			m_strObjectID = pObjectID;
			m_strName = pName;

			m_fBegin_nutz_d = pBegin_nutz_d;
			m_fEnd_nutz_d = pEnd_nutz_d;
			m_ft_nutz_d = pt_nutz_d;
			m_fd_nutz_a = pd_nutz_a;
			m_ft_day = pt_day;
			m_ft_night = pt_night;
			m_fBegin_v_op_d = pBegin_v_op_d;
			m_fEnd_v_op_d = pEnd_v_op_d;
			m_ft_v_op_d = pt_v_op_d;
			m_fd_op_a = pd_op_a;
			m_fBegin_h_op_d = pBegin_h_op_d;
			m_fEnd_h_op_d = pEnd_h_op_d;
			m_ft_h_op_d = pt_h_op_d;
			m_ftheta_i_h_setpoint = ptheta_i_h_setpoint;
			m_ftheta_i_c_setpoint = ptheta_i_c_setpoint;
			m_ftheta_i_h_min = ptheta_i_h_min;
			m_ftheta_i_c_max = ptheta_i_c_max;
			m_fdelta_theta_i_NA = pdelta_theta_i_NA;
			// Enum.Parse throws on a null string or an unknown name, so construction fails with a
			// bad humidification type.
			m_enumHumidificationRequirement = (short)(P3Enums.HumidificationRequirement)Enum.Parse(typeof(P3Enums.HumidificationRequirement),pType_humidification_req);
			m_fV_dot_a_people = pV_dot_a_people;
			m_fV_dot_a_area = pV_dot_a_area;
			m_fV_dot_a_area_Alternative = pV_dot_a_area_Alternative;
			m_fV_dot_a_mech_min_experience = pV_dot_a_mech_min_experience;
			m_fV_dot_a_mech_max_experience = pV_dot_a_mech_max_experience;
			m_fV_dot_a_mech_min_onlyAir_experience = pV_dot_a_mech_min_onlyAir_experience;
			m_fV_dot_a_mech_max_onlyAir_experience = pV_dot_a_mech_max_onlyAir_experience;
			m_fE_m = pE_m;
			m_fE_m_Alternative = pE_m_Alternative;
			m_fh_Ne = ph_Ne;
			m_fk_A = pk_A;
			m_fC_A_m = pC_A_m;
			m_fk = pk;
			m_fF_t_n = pF_t_n;
			m_OccupancyDensityLow = pOccupancyDensityLow;
			m_OccupancyDensityMedium = pOccupancyDensityMedium;
			m_OccupancyDensityHigh = pOccupancyDensityHigh;
			m_fFullOperatingHoursPeople = pFullOperatingHoursPeople;
			m_fFullOperatingHoursFacilities = pFullOperatingHoursFacilities;
			m_fF_v = pF_v;
			m_fk_2 = pk_2;
			m_sCharacteristic_Value_Table_for_P7 = pCharacteristic_Value_Table_for_P7;
			m_fV_dot_a = pV_dot_a;
			m_fq_I_p = pq_I_p;
			m_fq_I_fac = pq_I_fac;
			m_ftheta_i_c_max_Alternative = ptheta_i_c_max_Alternative;

			// This overload marks the profile residential and forces the residential extras to
			// zero.
			m_bNonResidential = false;

			m_fa_TB = 0.0f;
			m_fq_w_b = 0.0f;
			m_fn_nutz = 0;
			m_fn_nutz_demand_depending = 0;
			m_fn_mech = 0;
			m_fn_mech_demand_depending = 0;

			// Unlike the deserialization default for old streams, which is false, this overload
			// turns the total-value option on.
			m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = true;
			m_fq_I_fac_Alternative = pq_I_fac_Alternative;

			m_iReferenceCount = 0;

			// The derived enums must be computed after all inputs are assigned, since both read
			// the fields just set.
			PossibleConditioningCalculation();
			MinimumExternalAirFlowCouldBeBasedOnCalculation();
		}


		/// <summary>
		/// Minimum constructor for userprofile with the requirements of humidification given as enum value.
		/// </summary>
		public P10UserProfile(string pObjectID,
							  string pName,
							  float pBegin_nutz_d,
							  float pEnd_nutz_d,
							  float pt_nutz_d,
							  float pd_nutz_a,
							  float pt_day,
							  float pt_night,
							  float pBegin_v_op_d,
							  float pEnd_v_op_d,
							  float pt_v_op_d,
							  float pd_op_a,
							  float pBegin_h_op_d,
							  float pEnd_h_op_d,
							  float pt_h_op_d,
							  float ptheta_i_h_setpoint,
							  float ptheta_i_c_setpoint,
							  float ptheta_i_h_min,
							  float ptheta_i_c_max,
							  float pdelta_theta_i_NA,
							  short pType_humidification_req,
							  float pV_dot_a_people,
							  float pV_dot_a_area,
							  float pV_dot_a_area_Alternative,
							  float pV_dot_a_mech_min_experience,
							  float pV_dot_a_mech_max_experience,
							  float pV_dot_a_mech_min_onlyAir_experience,
							  float pV_dot_a_mech_max_onlyAir_experience,
							  float pE_m,
							  float pE_m_Alternative,
							  float ph_Ne,
							  float pk_A,
							  float pC_A_m,
							  float pk,
							  float pF_t_n,
							  P10PeopleDensityAndInternalGains pOccupancyDensityLow,
							  P10PeopleDensityAndInternalGains pOccupancyDensityMedium,
							  P10PeopleDensityAndInternalGains pOccupancyDensityHigh,
							  float pFullOperatingHoursPeople,
							  float pFullOperatingHoursFacilities,
							  float pF_v,
							  float pk_2,
							  short pCharacteristic_Value_Table_for_P7,
							  float pV_dot_a,
							  float pq_I_p,
							  float pq_I_fac,
							  float ptheta_i_c_max_Alternative,
							  float pq_I_fac_Alternative)
		{
			m_strObjectID = pObjectID;
			m_strName = pName;

			m_fBegin_nutz_d = pBegin_nutz_d;
			m_fEnd_nutz_d = pEnd_nutz_d;
			m_ft_nutz_d = pt_nutz_d;
			m_fd_nutz_a = pd_nutz_a;
			m_ft_day = pt_day;
			m_ft_night = pt_night;
			m_fBegin_v_op_d = pBegin_v_op_d;
			m_fEnd_v_op_d = pEnd_v_op_d;
			m_ft_v_op_d = pt_v_op_d;
			m_fd_op_a = pd_op_a;
			m_fBegin_h_op_d = pBegin_h_op_d;
			m_fEnd_h_op_d = pEnd_h_op_d;
			m_ft_h_op_d = pt_h_op_d;
			m_ftheta_i_h_setpoint = ptheta_i_h_setpoint;
			m_ftheta_i_c_setpoint = ptheta_i_c_setpoint;
			m_ftheta_i_h_min = ptheta_i_h_min;
			m_ftheta_i_c_max = ptheta_i_c_max;
			m_fdelta_theta_i_NA = pdelta_theta_i_NA;
			// The short is stored as given with no check that it names a defined enum member.
			m_enumHumidificationRequirement = pType_humidification_req;
			m_fV_dot_a_people = pV_dot_a_people;
			m_fV_dot_a_area = pV_dot_a_area;
			m_fV_dot_a_area_Alternative = pV_dot_a_area_Alternative;
			m_fV_dot_a_mech_min_experience = pV_dot_a_mech_min_experience;
			m_fV_dot_a_mech_max_experience = pV_dot_a_mech_max_experience;
			m_fV_dot_a_mech_min_onlyAir_experience = pV_dot_a_mech_min_onlyAir_experience;
			m_fV_dot_a_mech_max_onlyAir_experience = pV_dot_a_mech_max_onlyAir_experience;
			m_fE_m = pE_m;
			m_fE_m_Alternative = pE_m_Alternative;
			m_fh_Ne = ph_Ne;
			m_fk_A = pk_A;
			m_fC_A_m = pC_A_m;
			m_fk = pk;
			m_fF_t_n = pF_t_n;
			m_OccupancyDensityLow = pOccupancyDensityLow;
			m_OccupancyDensityMedium = pOccupancyDensityMedium;
			m_OccupancyDensityHigh = pOccupancyDensityHigh;
			m_fFullOperatingHoursPeople = pFullOperatingHoursPeople;
			m_fFullOperatingHoursFacilities = pFullOperatingHoursFacilities;
			m_fF_v = pF_v;
			m_fk_2 = pk_2;
			m_sCharacteristic_Value_Table_for_P7 = pCharacteristic_Value_Table_for_P7;
			m_fV_dot_a = pV_dot_a;
			m_fq_I_p = pq_I_p;
			m_fq_I_fac = pq_I_fac;
			m_ftheta_i_c_max_Alternative = ptheta_i_c_max_Alternative;
			m_fq_I_fac_Alternative = pq_I_fac_Alternative;

			m_bNonResidential = false;

			m_fa_TB = 0.0f;
			m_fq_w_b = 0.0f;
			m_fn_nutz = 0;
			m_fn_nutz_demand_depending = 0;
			m_fn_mech = 0;
			m_fn_mech_demand_depending = 0;

			m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = true;

			m_iReferenceCount = 0;

			PossibleConditioningCalculation();
			MinimumExternalAirFlowCouldBeBasedOnCalculation();
		}


		/// <summary>
		/// Constructor for userprofile.
		/// </summary>
		/// <param name="pObjectID">The object ID of the userprofile.</param>
		/// <param name="pName">The name of the userprofile.</param>
		/// <param name="pBegin_nutz_d">The begin date of the days of usage.</param>
		/// <param name="pEnd_nutz_d">The end date of the days of usage.</param>
		/// <param name="pt_nutz_d">The usage factor of the days of usage.</param>
		/// <param name="pd_nutz_a">The days of usage.</param>
		/// <param name="pt_day">The usage factor of the day.</param>
		/// <param name="pt_night">The usage factor of the night.</param>
		/// <param name="pBegin_v_op_d">The begin date of the days of fan operation.</param>
		/// <param name="pEnd_v_op_d">The end date of the days of fan operation.</param>
		/// <param name="pt_v_op_d">The usage factor of the days of fan operation.</param>
		/// <param name="pd_op_a">The days of fan operation.</param>
		/// <param name="pBegin_h_op_d"> The begin date of the days of heating/cooling operation.</param>
		/// <param name="pEnd_h_op_d"> The end date of the days of heating/cooling operation.</param>
		/// <param name="pt_h_op_d"> The usage factor of the days of heating/cooling operation.</param>
		/// <param name="ptheta_i_h_setpoint">The interior air temperature setpoint for heating operation (no special heating operation).</param>
		/// <param name="ptheta_i_c_setpoint">The interior air temperature setpoint for cooling operation.</param>
		/// <param name="ptheta_i_h_min">The minimum interior air temperature for heating operation (special heating operation).</param>
		/// <param name="ptheta_i_c_max">The maximum interior air temperature for cooling operation.</param>
		/// <param name="pdelta_theta_i_NA">The cooling limit temperature difference for special cooling operation.</param>
		/// <param name="pType_humidification_req">The type of the requirements on humidification.</param>
		/// <param name="pV_dot_a_people">The volume flow of external air per person.</param>
		/// <param name="pV_dot_a_area">The volume flow of external air per occupied room area.</param>
		/// <param name="pV_dot_a_area_Alternative">Alternative volume flow of external air per occupied room area.</param>
		/// <param name="pV_dot_a_mech_min_experience">The range for the design volume flow of external air for mechanical ventilation (minimum).</param>
		/// <param name="pV_dot_a_mech_max_experience">The range for the design volume flow of external air for mechanical ventilation (maximum).</param>
		/// <param name="pV_dot_a_mech_min_onlyAir_experience">The range for the design volume flow of external air for mechanical ventilation for only Air Systems (minimum).</param>
		/// <param name="pV_dot_a_mech_max_onlyAir_experience">The range for the design volume flow of external air for mechanical ventilation for only Air Systems (maximum).</param>
		/// <param name="pE_m">The annual electrical energy required in the specified application (electrical final energy demand).</param>
		/// <param name="pE_m_Alternative">The alternative annual electrical energy required in the specified application (electrical final energy demand).</param>
		/// <param name="ph_Ne">The room height.</param>
		/// <param name="pk_A">The additional cooling load factor.</param>
		/// <param name="pC_A_m">The thermal storage capacity per unit floor area / per m²</param>
		/// <param name="pk">The extend of the shading system.</param>
		/// <param name="pF_t_n">The building substance averaging factor above the raised floor / ceiling.</param>
		/// <param name="pOccupancyDensityLow">The low level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pOccupancyDensityMedium">The medium level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pOccupancyDensityHigh">The high level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pFullOperatingHoursPeople">The full operating hours people per day.</param>
		/// <param name="pFullOperatingHoursFacilities">The full operating hours machines / building services per day.</param>
		/// <param name="pF_v">The operating factor of ventilation.</param>
		/// <param name="pk_2">The efficiency of air recirculation.</param>
		/// <param name="pCharacteristic_Value_Table_for_P7">The enum for orientation / inclination</param>
		/// <param name="pV_dot_a">The volume flow of external air.</param>
		/// <param name="pq_I_p">The internal heat gain due to people.</param>
		/// <param name="pq_I_fac">The internal heat gain due to machines / building services.</param>
		/// <param name="ptheta_i_c_max_Alternative">The alternative upper limit temperature for cooling operation for metalworking rooms (big machines).</param>
		/// <param name="pq_I_fac_Alternative">alternative internal heat gain due to machines / building services / lighting</param>
		/// <param name="psNonResidential">The boolean value to determine the residential status.</param>
		/// <param name="pa_TB">The additional building mass per m² heated floor area threshold value for correction.</param>
		/// <param name="pq_w_b">The additional internal heat gains of the building.</param>
		/// <param name="pn_nutz">The usage depended and daily averaged volume flow of external air per m² usable floor area.</param>
		/// <param name="pn_nutz_demand_depending">The usage depended and daily averaged volume flow of external air per m² usable floor area for demand control.</param>
		/// <param name="pn_mech">The mechanically induced, usage depended and daily averaged volume flow of external air per m² usable floor area.</param>
		/// <param name="pn_mech_demand_depending">The mechanically induced, usage depended and daily averaged volume flow of external air per m² usable floor area for demand control.</param>
		/// <param name="pUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse">if set to <c>true</c> [use total value for internal heat sources and do not calculate lighting for residential use].</param>
		public P10UserProfile(string pObjectID,
							  string pName,
							  float pBegin_nutz_d,
							  float pEnd_nutz_d,
							  float pt_nutz_d,
							  float pd_nutz_a,
							  float pt_day,
							  float pt_night,
							  float pBegin_v_op_d,
							  float pEnd_v_op_d,
							  float pt_v_op_d,
							  float pd_op_a,
							  float pBegin_h_op_d,
							  float pEnd_h_op_d,
							  float pt_h_op_d,
							  float ptheta_i_h_setpoint,
							  float ptheta_i_c_setpoint,
							  float ptheta_i_h_min,
							  float ptheta_i_c_max,
							  float pdelta_theta_i_NA,
							  string pType_humidification_req,
							  float pV_dot_a_people,
							  float pV_dot_a_area,
							  float pV_dot_a_area_Alternative,
							  float pV_dot_a_mech_min_experience,
							  float pV_dot_a_mech_max_experience,
							  float pV_dot_a_mech_min_onlyAir_experience,
							  float pV_dot_a_mech_max_onlyAir_experience,
							  float pE_m,
							  float pE_m_Alternative,
							  float ph_Ne,
							  float pk_A,
							  float pC_A_m,
							  float pk,
							  float pF_t_n,
							  P10PeopleDensityAndInternalGains pOccupancyDensityLow,
							  P10PeopleDensityAndInternalGains pOccupancyDensityMedium,
							  P10PeopleDensityAndInternalGains pOccupancyDensityHigh,
							  float pFullOperatingHoursPeople,
							  float pFullOperatingHoursFacilities,
							  float pF_v,
							  float pk_2,
							  short pCharacteristic_Value_Table_for_P7,
							  float pV_dot_a,
							  float pq_I_p,
							  float pq_I_fac,
							  float ptheta_i_c_max_Alternative,
							  float pq_I_fac_Alternative,
							  bool psNonResidential,
							  float pa_TB,
							  float pq_w_b,
							  float pn_nutz,
							  float pn_nutz_demand_depending,
							  float pn_mech,
							  float pn_mech_demand_depending,
							  bool pUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse)
		{
			m_strObjectID = pObjectID;
			m_strName = pName;

			m_fBegin_nutz_d = pBegin_nutz_d;
			m_fEnd_nutz_d = pEnd_nutz_d;
			m_ft_nutz_d = pt_nutz_d;
			m_fd_nutz_a = pd_nutz_a;
			m_ft_day = pt_day;
			m_ft_night = pt_night;
			m_fBegin_v_op_d = pBegin_v_op_d;
			m_fEnd_v_op_d = pEnd_v_op_d;
			m_ft_v_op_d = pt_v_op_d;
			m_fd_op_a = pd_op_a;
			m_fBegin_h_op_d = pBegin_h_op_d;
			m_fEnd_h_op_d = pEnd_h_op_d;
			m_ft_h_op_d = pt_h_op_d;
			m_ftheta_i_h_setpoint = ptheta_i_h_setpoint;
			m_ftheta_i_c_setpoint = ptheta_i_c_setpoint;
			m_ftheta_i_h_min = ptheta_i_h_min;
			m_ftheta_i_c_max = ptheta_i_c_max;
			m_fdelta_theta_i_NA = pdelta_theta_i_NA;
			// Throws on an unknown humidification name, the same as the shorter string overload.
			m_enumHumidificationRequirement = (short)(P3Enums.HumidificationRequirement)Enum.Parse(typeof(P3Enums.HumidificationRequirement), pType_humidification_req);
			m_fV_dot_a_people = pV_dot_a_people;
			m_fV_dot_a_area = pV_dot_a_area;
			m_fV_dot_a_area_Alternative = pV_dot_a_area_Alternative;
			m_fV_dot_a_mech_min_experience = pV_dot_a_mech_min_experience;
			m_fV_dot_a_mech_max_experience = pV_dot_a_mech_max_experience;
			m_fV_dot_a_mech_min_onlyAir_experience = pV_dot_a_mech_min_onlyAir_experience;
			m_fV_dot_a_mech_max_onlyAir_experience = pV_dot_a_mech_max_onlyAir_experience;
			m_fE_m = pE_m;
			m_fE_m_Alternative = pE_m_Alternative;
			m_fh_Ne = ph_Ne;
			m_fk_A = pk_A;
			m_fC_A_m = pC_A_m;
			m_fk = pk;
			m_fF_t_n = pF_t_n;
			m_OccupancyDensityLow = pOccupancyDensityLow;
			m_OccupancyDensityMedium = pOccupancyDensityMedium;
			m_OccupancyDensityHigh = pOccupancyDensityHigh;
			m_fFullOperatingHoursPeople = pFullOperatingHoursPeople;
			m_fFullOperatingHoursFacilities = pFullOperatingHoursFacilities;
			m_fF_v = pF_v;
			m_fk_2 = pk_2;
			m_sCharacteristic_Value_Table_for_P7 = pCharacteristic_Value_Table_for_P7;
			m_fV_dot_a = pV_dot_a;
			m_fq_I_p = pq_I_p;
			m_fq_I_fac = pq_I_fac;
			m_ftheta_i_c_max_Alternative = ptheta_i_c_max_Alternative;
			m_fq_I_fac_Alternative = pq_I_fac_Alternative;

			// Unlike the shorter overloads, the residential status and extras come from the
			// caller.
			m_bNonResidential = psNonResidential;
			m_fa_TB = pa_TB;
			m_fq_w_b = pq_w_b;
			m_fn_nutz = pn_nutz;
			m_fn_nutz_demand_depending = pn_nutz_demand_depending;
			m_fn_mech = pn_mech;
			m_fn_mech_demand_depending = pn_mech_demand_depending;
			m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = pUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse;
			m_iReferenceCount = 0;

			// Runs last so the derived enums reflect the final field values.
			PossibleConditioningCalculation();
			MinimumExternalAirFlowCouldBeBasedOnCalculation();
		}


		/// <summary>
		/// Constructor for userprofile.
		/// </summary>
		/// <param name="pObjectID">The object ID of the userprofile.</param>
		/// <param name="pName">The name of the userprofile.</param>
		/// <param name="pBegin_nutz_d">The begin date of the days of usage.</param>
		/// <param name="pEnd_nutz_d">The end date of the days of usage.</param>
		/// <param name="pt_nutz_d">The usage factor of the days of usage.</param>
		/// <param name="pd_nutz_a">The days of usage.</param>
		/// <param name="pt_day">The usage factor of the day.</param>
		/// <param name="pt_night">The usage factor of the night.</param>
		/// <param name="pBegin_v_op_d">The begin date of the days of fan operation.</param>
		/// <param name="pEnd_v_op_d">The end date of the days of fan operation.</param>
		/// <param name="pt_v_op_d">The usage factor of the days of fan operation.</param>
		/// <param name="pd_op_a">The days of fan operation.</param>
		/// <param name="pBegin_h_op_d"> The begin date of the days of heating/cooling operation.</param>
		/// <param name="pEnd_h_op_d"> The end date of the days of heating/cooling operation.</param>
		/// <param name="pt_h_op_d"> The usage factor of the days of heating/cooling operation.</param>
		/// <param name="ptheta_i_h_setpoint">The interior air temperature setpoint for heating operation (no special heating operation).</param>
		/// <param name="ptheta_i_c_setpoint">The interior air temperature setpoint for cooling operation.</param>
		/// <param name="ptheta_i_h_min">The minimum interior air temperature for heating operation (special heating operation).</param>
		/// <param name="ptheta_i_c_max">The maximum interior air temperature for cooling operation.</param>
		/// <param name="pdelta_theta_i_NA">The cooling limit temperature difference for special cooling operation.</param>
		/// <param name="pType_humidification_req">The requirements of humidification.</param>
		/// <param name="pV_dot_a_people">The volume flow of external air per person.</param>
		/// <param name="pV_dot_a_area">The volume flow of external air per occupied room area.</param>
		/// <param name="pV_dot_a_area_Alternative">Alternative volume flow of external air per occupied room area.</param>
		/// <param name="pV_dot_a_mech_min_experience">The range for the design volume flow of external air for mechanical ventilation (minimum).</param>
		/// <param name="pV_dot_a_mech_max_experience">The range for the design volume flow of external air for mechanical ventilation (maximum).</param>
		/// <param name="pV_dot_a_mech_min_onlyAir_experience">The range for the design volume flow of external air for mechanical ventilation for only Air Systems (minimum).</param>
		/// <param name="pV_dot_a_mech_max_onlyAir_experience">The range for the design volume flow of external air for mechanical ventilation for only Air Systems (maximum).</param>
		/// <param name="pE_m">The annual electrical energy required in the specified application (electrical final energy demand).</param>
		/// <param name="pE_m_Alternative">The alternative annual electrical energy required in the specified application (electrical final energy demand).</param>
		/// <param name="ph_Ne">The room height.</param>
		/// <param name="pk_A">The additional cooling load factor.</param>
		/// <param name="pC_A_m">The thermal storage capacity per unit floor area / per m²</param>
		/// <param name="pk">The extend of the shading system.</param>
		/// <param name="pF_t_n">The building substance averaging factor above the raised floor / ceiling.</param>
		/// <param name="pOccupancyDensityLow">The low level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pOccupancyDensityMedium">The medium level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pOccupancyDensityHigh">The high level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.</param>
		/// <param name="pFullOperatingHoursPeople">The full operating hours people per day.</param>
		/// <param name="pFullOperatingHoursFacilities">The full operating hours machines / building services per day.</param>
		/// <param name="pF_v">The operating factor of ventilation.</param>
		/// <param name="pk_2">The efficiency of air recirculation.</param>
		/// <param name="pCharacteristic_Value_Table_for_P7">The enum for orientation / inclination</param>
		/// <param name="pV_dot_a">The volume flow of external air.</param>
		/// <param name="pq_I_p">The internal heat gain due to people.</param>
		/// <param name="pq_I_fac">The internal heat gain due to machines / building services.</param>
		/// <param name="ptheta_i_c_max_Alternative">The alternative upper limit temperature for cooling operation for metalworking rooms (big machines).</param>
		/// <param name="pq_I_fac_Alternative">alternative internal heat gain due to machines / building services / lighting</param>
		/// <param name="psNonResidential">The boolean value to determine the residential status.</param>
		/// <param name="pa_TB">The additional building mass per m² heated floor area threshold value for correction.</param>
		/// <param name="pq_w_b">The additional internal heat gains of the building.</param>
		/// <param name="pn_nutz">The usage depended and daily averaged volume flow of external air per m² usable floor area.</param>
		/// <param name="pn_nutz_demand_depending">The usage depended and daily averaged volume flow of external air per m² usable floor area for demand control.</param>
		/// <param name="pn_mech">The mechanically induced, usage depended and daily averaged volume flow of external air per m² usable floor area.</param>
		/// <param name="pn_mech_demand_depending">The mechanically induced, usage depended and daily averaged volume flow of external air per m² usable floor area for demand control.</param>
		/// <param name="pUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse">if set to <c>true</c> [use total value for internal heat sources and do not calculate lighting for residential use].</param>
		public P10UserProfile(string pObjectID,
							  string pName,
							  float pBegin_nutz_d,
							  float pEnd_nutz_d,
							  float pt_nutz_d,
							  float pd_nutz_a,
							  float pt_day,
							  float pt_night,
							  float pBegin_v_op_d,
							  float pEnd_v_op_d,
							  float pt_v_op_d,
							  float pd_op_a,
							  float pBegin_h_op_d,
							  float pEnd_h_op_d,
							  float pt_h_op_d,
							  float ptheta_i_h_setpoint,
							  float ptheta_i_c_setpoint,
							  float ptheta_i_h_min,
							  float ptheta_i_c_max,
							  float pdelta_theta_i_NA,
							  short pType_humidification_req,
							  float pV_dot_a_people,
							  float pV_dot_a_area,
							  float pV_dot_a_area_Alternative,
							  float pV_dot_a_mech_min_experience,
							  float pV_dot_a_mech_max_experience,
							  float pV_dot_a_mech_min_onlyAir_experience,
							  float pV_dot_a_mech_max_onlyAir_experience,
							  float pE_m,
							  float pE_m_Alternative,
							  float ph_Ne,
							  float pk_A,
							  float pC_A_m,
							  float pk,
							  float pF_t_n,
							  P10PeopleDensityAndInternalGains pOccupancyDensityLow,
							  P10PeopleDensityAndInternalGains pOccupancyDensityMedium,
							  P10PeopleDensityAndInternalGains pOccupancyDensityHigh,
							  float pFullOperatingHoursPeople,
							  float pFullOperatingHoursFacilities,
							  float pF_v,
							  float pk_2,
							  short pCharacteristic_Value_Table_for_P7,
							  float pV_dot_a,
							  float pq_I_p,
							  float pq_I_fac,
							  float ptheta_i_c_max_Alternative,
							  float pq_I_fac_Alternative,
							  bool psNonResidential,
							  float pa_TB,
							  float pq_w_b,
							  float pn_nutz,
							  float pn_nutz_demand_depending,
							  float pn_mech,
							  float pn_mech_demand_depending,
							  bool pUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse)
		{
			m_strObjectID = pObjectID;
			m_strName = pName;

			m_fBegin_nutz_d = pBegin_nutz_d;
			m_fEnd_nutz_d = pEnd_nutz_d;
			m_ft_nutz_d = pt_nutz_d;
			m_fd_nutz_a = pd_nutz_a;
			m_ft_day = pt_day;
			m_ft_night = pt_night;
			m_fBegin_v_op_d = pBegin_v_op_d;
			m_fEnd_v_op_d = pEnd_v_op_d;
			m_ft_v_op_d = pt_v_op_d;
			m_fd_op_a = pd_op_a;
			m_fBegin_h_op_d = pBegin_h_op_d;
			m_fEnd_h_op_d = pEnd_h_op_d;
			m_ft_h_op_d = pt_h_op_d;
			m_ftheta_i_h_setpoint = ptheta_i_h_setpoint;
			m_ftheta_i_c_setpoint = ptheta_i_c_setpoint;
			m_ftheta_i_h_min = ptheta_i_h_min;
			m_ftheta_i_c_max = ptheta_i_c_max;
			m_fdelta_theta_i_NA = pdelta_theta_i_NA;
			// Stored unchecked, like the other short overload.
			m_enumHumidificationRequirement = pType_humidification_req;
			m_fV_dot_a_people = pV_dot_a_people;
			m_fV_dot_a_area = pV_dot_a_area;
			m_fV_dot_a_area_Alternative = pV_dot_a_area_Alternative;
			m_fV_dot_a_mech_min_experience = pV_dot_a_mech_min_experience;
			m_fV_dot_a_mech_max_experience = pV_dot_a_mech_max_experience;
			m_fV_dot_a_mech_min_onlyAir_experience = pV_dot_a_mech_min_onlyAir_experience;
			m_fV_dot_a_mech_max_onlyAir_experience = pV_dot_a_mech_max_onlyAir_experience;
			m_fE_m = pE_m;
			m_fE_m_Alternative = pE_m_Alternative;
			m_fh_Ne = ph_Ne;
			m_fk_A = pk_A;
			m_fC_A_m = pC_A_m;
			m_fk = pk;
			m_fF_t_n = pF_t_n;
			m_OccupancyDensityLow = pOccupancyDensityLow;
			m_OccupancyDensityMedium = pOccupancyDensityMedium;
			m_OccupancyDensityHigh = pOccupancyDensityHigh;
			m_fFullOperatingHoursPeople = pFullOperatingHoursPeople;
			m_fFullOperatingHoursFacilities = pFullOperatingHoursFacilities;
			m_fF_v = pF_v;
			m_fk_2 = pk_2;
			m_sCharacteristic_Value_Table_for_P7 = pCharacteristic_Value_Table_for_P7;
			m_fV_dot_a = pV_dot_a;
			m_fq_I_p = pq_I_p;
			m_fq_I_fac = pq_I_fac;
			m_ftheta_i_c_max_Alternative = ptheta_i_c_max_Alternative;
			m_fq_I_fac_Alternative = pq_I_fac_Alternative;

			m_bNonResidential = psNonResidential;
			m_fa_TB = pa_TB;
			m_fq_w_b = pq_w_b;
			m_fn_nutz = pn_nutz;
			m_fn_nutz_demand_depending = pn_nutz_demand_depending;
			m_fn_mech = pn_mech;
			m_fn_mech_demand_depending = pn_mech_demand_depending;
			m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = pUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse;

			m_iReferenceCount = 0;

			// Runs last so both derived enums see every assigned input.
			PossibleConditioningCalculation();
			MinimumExternalAirFlowCouldBeBasedOnCalculation();
		}



		/// <summary>
		/// Implement of IClonable.
		/// </summary>
		/// <returns>The object.</returns>
		public object Clone()
		{
			// Same copy as CloneThis; kept to satisfy ICloneable.
			return new P10UserProfile(this);
		}

		/// <summary>
		/// Method to clone this instance.
		/// </summary>
		/// <returns>The result.</returns>
		public P10UserProfile CloneThis()
		{
			return new P10UserProfile(this);
		}




		/// <summary>
		/// Copy Constructor
		/// </summary>
		/// <param name="pExist"></param>
		public P10UserProfile(P10UserProfile pExist):base(pExist)
		{
			// The derived enums are copied from the source together with the inputs they are
			// derived from.
			m_enumPossibleConditioning = pExist.m_enumPossibleConditioning;
			m_enumMinimumExternalAirFlowCouldBeBasedOn = pExist.m_enumMinimumExternalAirFlowCouldBeBasedOn;
			m_fBegin_nutz_d = pExist.m_fBegin_nutz_d;
			m_fEnd_nutz_d = pExist.m_fEnd_nutz_d;
			m_ft_nutz_d = pExist.m_ft_nutz_d;
			m_fd_nutz_a = pExist.m_fd_nutz_a;
			m_ft_day = pExist.m_ft_day;
			m_ft_night = pExist.m_ft_night;
			m_fBegin_v_op_d = pExist.m_fBegin_v_op_d;
			m_fEnd_v_op_d = pExist.m_fEnd_v_op_d;
			m_ft_v_op_d = pExist.m_ft_v_op_d;
			m_fd_op_a = pExist.m_fd_op_a;
			m_fBegin_h_op_d = pExist.m_fBegin_h_op_d;
			m_fEnd_h_op_d = pExist.m_fEnd_h_op_d;
			m_ft_h_op_d = pExist.m_ft_h_op_d;
			m_ftheta_i_h_setpoint = pExist.m_ftheta_i_h_setpoint;
			m_ftheta_i_c_setpoint = pExist.m_ftheta_i_c_setpoint;
			m_ftheta_i_h_min = pExist.m_ftheta_i_h_min;
			m_ftheta_i_c_max = pExist.m_ftheta_i_c_max;
			m_ftheta_i_c_max_Alternative = pExist.m_ftheta_i_c_max_Alternative;
			m_fdelta_theta_i_NA = pExist.m_fdelta_theta_i_NA;
			m_enumHumidificationRequirement = pExist.m_enumHumidificationRequirement;
			m_fV_dot_a = pExist.m_fV_dot_a;
			m_fV_dot_a_people = pExist.m_fV_dot_a_people;
			m_fV_dot_a_area = pExist.m_fV_dot_a_area;
			m_fV_dot_a_area_Alternative = pExist.m_fV_dot_a_area_Alternative;
			m_fV_dot_a_mech_min_experience = pExist.m_fV_dot_a_mech_min_experience;
			m_fV_dot_a_mech_max_experience = pExist.m_fV_dot_a_mech_max_experience;
			m_fV_dot_a_mech_min_onlyAir_experience = pExist.m_fV_dot_a_mech_min_onlyAir_experience;
			m_fV_dot_a_mech_max_onlyAir_experience = pExist.m_fV_dot_a_mech_max_onlyAir_experience;
			m_fE_m = pExist.m_fE_m;
			m_fE_m_Alternative = pExist.m_fE_m_Alternative;
			m_fh_Ne = pExist.m_fh_Ne;
			m_fk_A = pExist.m_fk_A;
			m_fC_A_m = pExist.m_fC_A_m;
			m_fk = pExist.m_fk;
			m_fF_t_n = pExist.m_fF_t_n;
			m_fq_I_p = pExist.m_fq_I_p;
			m_fq_I_fac = pExist.m_fq_I_fac;
			m_fq_I_fac_Alternative = pExist.m_fq_I_fac_Alternative;
			m_OccupancyDensityLow = pExist.m_OccupancyDensityLow;
			m_OccupancyDensityMedium = pExist.m_OccupancyDensityMedium;
			m_OccupancyDensityHigh = pExist.m_OccupancyDensityHigh;
			m_fFullOperatingHoursPeople = pExist.m_fFullOperatingHoursPeople;
			m_fFullOperatingHoursFacilities = pExist.m_fFullOperatingHoursFacilities;
			m_fF_v = pExist.m_fF_v;
			m_fk_2 = pExist.m_fk_2;
			m_sCharacteristic_Value_Table_for_P7 = pExist.m_sCharacteristic_Value_Table_for_P7;
			m_bNonResidential = pExist.m_bNonResidential;
			m_fa_TB = pExist.m_fa_TB;
			m_fq_w_b = pExist.m_fq_w_b;
			m_fn_nutz = pExist.m_fn_nutz;
			m_fn_nutz_demand_depending = pExist.m_fn_nutz_demand_depending;
			m_fn_mech = pExist.m_fn_mech;
			m_fn_mech_demand_depending = pExist.m_fn_mech_demand_depending;
			m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = pExist.m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse;
			// The reference count and standard flag are copied unchanged, so a clone of a standard
			// profile is locked and starts with the source's count.
			m_iReferenceCount = pExist.m_iReferenceCount;
			m_bStandardProfile = pExist.m_bStandardProfile;
			m_enumPossibleModeDemandControlledVentilation = pExist.m_enumPossibleModeDemandControlledVentilation;
			m_fV_dot_a_Geb = pExist.m_fV_dot_a_Geb;
			m_fC_RLT = pExist.m_fC_RLT;
			m_fF_RLT = pExist.m_fF_RLT;
			// Arrays and the occupancy objects above are copied by reference, so source and clone
			// share them and changes to their contents show in both.
			m_DeltaTheta_EMS = pExist.m_DeltaTheta_EMS;
			m_f_adapt = pExist.m_f_adapt;
			m_fq_el_b = pExist.m_fq_el_b;
			m_fk_VB = pExist.m_fk_VB;
		}


		/// <summary>
		/// Gets the strObjectID.
		/// </summary>
		/// <value>The strObjectID.</value>
		public string strObjectID
		{
			get { return m_strObjectID;  }
			// Changing the ID re-evaluates the lock, so renaming a profile to a standard ID makes
			// all guarded setters ignore further writes.
			set { m_strObjectID = value; CheckIfStandardProfile(); }
		}


		/// <summary>
		/// The name of the userprofile.
		/// </summary>
		public string strName
		{
			get { return m_strName; }
			// Like every guarded setter here, a write to a standard profile is dropped silently
			// with no exception, so callers cannot tell it was ignored.
			set { if(m_bStandardProfile==false)m_strName=value; }
		}


		/// <summary>
		/// The begin date of the days of usage.
		/// </summary>
		public float fBegin_nutz_d
		{
			get
			{
				return m_fBegin_nutz_d;
			}
			set
			{
				if(m_bStandardProfile==false)m_fBegin_nutz_d = value;
			}
		}


		/// <summary>
		/// The end date of the days of usage.
		/// </summary>
		public float fEnd_nutz_d
		{
			get
			{
				return m_fEnd_nutz_d;
			}
			set
			{
				if(m_bStandardProfile==false)m_fEnd_nutz_d = value;
			}
		}

		/// <summary>
		/// The usage factor of the days of usage.
		/// </summary>
		public float ft_nutz_d
		{
			get
			{
				return m_ft_nutz_d;
			}
			set
			{
				if(m_bStandardProfile==false)m_ft_nutz_d = value;
			}
		}


		/// <summary>
		/// The days of usage.
		/// </summary>
		public float fd_nutz_a
		{
			get
			{
				return m_fd_nutz_a;
			}
			set
			{
				if(m_bStandardProfile==false)m_fd_nutz_a = value;
			}
		}


		/// <summary>
		/// The usage factor of the day.
		/// </summary>
		public float ft_day
		{
			get
			{
				return m_ft_day;
			}
			set
			{
				if(m_bStandardProfile==false)m_ft_day = value;
			}
		}

		/// <summary>
		/// The usage factor of the night.
		/// </summary>
		public float ft_night
		{
			get
			{
				return m_ft_night;
			}
			set
			{
				if(m_bStandardProfile==false)m_ft_night = value;
			}
		}

		/// <summary>
		///  The begin date of the days of fan operation.
		/// </summary>
		public float fBegin_v_op_d
		{
			get
			{
				return m_fBegin_v_op_d;
			}
			set
			{
				if(m_bStandardProfile==false)m_fBegin_v_op_d = value;
			}
		}

		/// <summary>
		/// The end date of the days of fan operation.
		/// </summary>
		public float fEnd_v_op_d
		{
			get
			{
				return m_fEnd_v_op_d;
			}
			set
			{
				if(m_bStandardProfile==false)m_fEnd_v_op_d = value;
			}
		}

		/// <summary>
		/// The usage factor of the days of fan operation.
		/// </summary>
		public float ft_v_op_d
		{
			get
			{
				return m_ft_v_op_d;
			}
			set
			{
				if(m_bStandardProfile==false)
				{
					m_ft_v_op_d = value;
					// The fan usage factor feeds the conditioning mode, so it is recomputed on
					// every accepted change.
					PossibleConditioningCalculation();
				}
			}
		}

		/// <summary>
		/// The days of fan operation.
		/// </summary>
		public float fd_op_a
		{
			get
			{
				return m_fd_op_a;
			}
			set
			{
				if(m_bStandardProfile == false)m_fd_op_a = value;
			}
		}

		/// <summary>
		///  The begin date of the days of heating/cooling operation.
		/// </summary>
		public float fBegin_h_op_d
		{
			get
			{
				return m_fBegin_h_op_d;
			}
			set
			{
				if(m_bStandardProfile==false)m_fBegin_h_op_d = value;
			}
		}

		/// <summary>
		/// The end date of the days of heating/cooling operation.
		/// </summary>
		public float fEnd_h_op_d
		{
			get
			{
				return m_fEnd_h_op_d;
			}
			set
			{
				if(m_bStandardProfile==false)m_fEnd_h_op_d = value;
			}
		}

		/// <summary>
		/// The usage factor of the days of heating/cooling operation.
		/// </summary>
		public float ft_h_op_d
		{
			get
			{
				return m_ft_h_op_d;
			}
			set
			{
				if (m_bStandardProfile==false) m_ft_h_op_d = value;
			}
		}

		/// <summary>
		/// Determines if the room is conditioned and operated only with a ventilation system or if it is conditioned and operated additional by a air conditioning system.
		/// </summary>
		public short enumPossibleConditioning
		{
			get 
			{
				return m_enumPossibleConditioning;
			}
			// Read-only in effect: the value is derived by PossibleConditioningCalculation and
			// assignments are discarded, the setter existing only for the property shape.
			set {}
		}

		/// <summary>
		/// The interior air temperature setpoint for heating operation (no special heating operation).
		/// </summary>
		public float ftheta_i_h_setpoint
		{
			get
			{
				return m_ftheta_i_h_setpoint;
			}
			set
			{
				if (m_bStandardProfile == false)
				{
					m_ftheta_i_h_setpoint = value;
					// Setpoint changes feed the conditioning mode, which is recomputed at once.
					PossibleConditioningCalculation();
				}
			}
		}

		/// <summary>
		/// The interior air temperature setpoint for cooling operation.
		/// </summary>
		public float ftheta_i_c_setpoint
		{
			get
			{
				return m_ftheta_i_c_setpoint;
			}
			set
			{
				if (m_bStandardProfile==false)
				{
					m_ftheta_i_c_setpoint = value;
					PossibleConditioningCalculation();
				}
			}
		}

		/// <summary>
		/// The minimum interior air temperature for heating operation (special heating operation).
		/// </summary>
		public float ftheta_i_h_min
		{
			get
			{
				return m_ftheta_i_h_min;
			}
			set
			{
				if (m_bStandardProfile==false)
				{
					m_ftheta_i_h_min = value;
					PossibleConditioningCalculation();
				}
			}
		}

		/// <summary>
		/// The maximum interior air temperature for cooling operation.
		/// </summary>
		public float ftheta_i_c_max
		{
			get
			{
				return m_ftheta_i_c_max;
			}
			set
			{
				if (m_bStandardProfile==false)
				{
					m_ftheta_i_c_max = value;
					PossibleConditioningCalculation();
				}
			}
		}
		/// <summary>
		/// The alternative upper limit temperature for cooling operation for metalworking rooms (big machines).
		/// </summary>
		public float ftheta_i_c_max_Alternative
		{
			get
			{
				return m_ftheta_i_c_max_Alternative;
			}
			set
			{
				if (m_bStandardProfile==false)m_ftheta_i_c_max_Alternative = value;
			}
		}

		/// <summary>
		/// The cooling limit temperature difference for special cooling operation.
		/// </summary>
		public float fdelta_theta_i_NA
		{
			get
			{
				return m_fdelta_theta_i_NA;
			}
			set
			{
				if (m_bStandardProfile == false)m_fdelta_theta_i_NA = value;
			}
		}

		/// <summary>
		/// The type of the requirements on humidification.
		/// </summary>
		public short enumHumidificationRequirement
		{
			get
			{
				return m_enumHumidificationRequirement;
			}
			set
			{
				if (m_bStandardProfile == false)m_enumHumidificationRequirement = value;
			}
		}

		/// <summary>
		/// Gets the volume flow of external air.
		/// </summary>
		/// <value>The volume flow of external air.</value>
		public float fV_dot_a
		{
			get { return m_fV_dot_a; }
			set { if (m_bStandardProfile == false)m_fV_dot_a = value; }
		}

		/// <summary>
		/// enum, which is based on properties, which of the following properties should be used to calculate the 
		/// </summary>
		public short enumMinimumExternalAirFlowCouldBeBasedOn
		{
			get
			{
				return m_enumMinimumExternalAirFlowCouldBeBasedOn;
			}
			// Derived by MinimumExternalAirFlowCouldBeBasedOnCalculation; assignments are
			// discarded.
			set
			{
				//nop
			}
		}

		/// <summary>
		/// The volume flow of external air per person.
		/// </summary>
		public float fV_dot_a_people
		{
			get
			{
				return m_fV_dot_a_people;
			}
			set
			{
				if (m_bStandardProfile == false)
				{
					m_fV_dot_a_people = value;
					// Keeps the air-flow basis enum current with the per-person rate.
					MinimumExternalAirFlowCouldBeBasedOnCalculation();
				}
			}
		}

		/// <summary>
		/// The volume flow of external air per occupied room area.
		/// </summary>
		public float fV_dot_a_area
		{
			get
			{
				return m_fV_dot_a_area;
			}
			set
			{
				if (m_bStandardProfile == false)
				{
					m_fV_dot_a_area = value;
					// Keeps the air-flow basis enum current with the per-area rate.
					MinimumExternalAirFlowCouldBeBasedOnCalculation();
				}
			}
		}

		/// <summary>
		/// Alternative volume flow of external air per occupied room area.
		/// </summary>
		public float fV_dot_a_area_Alternative
		{
			get
			{
				return m_fV_dot_a_area_Alternative;
			}
			set
			{
				if (m_bStandardProfile == false)m_fV_dot_a_area_Alternative = value;
			}
		}

		/// <summary>
		/// The range for the design volume flow of external air for mechanical ventilation (minimum).
		/// </summary>
		public float fV_dot_a_mech_min_experience
		{
			get
			{
				return m_fV_dot_a_mech_min_experience;
			}
			set
			{
				if (m_bStandardProfile == false)m_fV_dot_a_mech_min_experience = value;
			}
		}

		/// <summary>
		/// The range for the design volume flow of external air for mechanical ventilation (maximum).
		/// </summary>
		public float fV_dot_a_mech_max_experience
		{
			get
			{
				return m_fV_dot_a_mech_max_experience;
			}
			set
			{
				if (m_bStandardProfile == false)m_fV_dot_a_mech_max_experience = value;
			}
		}

		/// <summary>
		/// The range for the design volume flow of external air for mechanical ventilation for only Air Systems (minimum).
		/// </summary>
		public float fV_dot_a_mech_min_onlyAir_experience
		{
			get
			{
				return m_fV_dot_a_mech_min_onlyAir_experience;
			}
			set
			{
				if (m_bStandardProfile == false)m_fV_dot_a_mech_min_onlyAir_experience = value;
			}
		}

		/// <summary>
		/// The range for the design volume flow of external air for mechanical ventilation for only Air Systems (maximum).
		/// </summary>
		public float fV_dot_a_mech_max_onlyAir_experience
		{
			get
			{
				return m_fV_dot_a_mech_max_onlyAir_experience;
			}
			set
			{
				if (m_bStandardProfile == false)m_fV_dot_a_mech_max_onlyAir_experience = value;
			}
		}

		/// <summary>
		/// The annual electrical energy required in the specified application (electrical final energy demand).
		/// /// </summary>
		public float fE_m
		{
			get
			{
				return m_fE_m;
			}
			set
			{
				if (m_bStandardProfile == false)m_fE_m = value;
			}
		}

		/// <summary>
		/// The alternative annual electrical energy required in the specified application (electrical final energy demand).
		/// /// </summary>
		public float fE_m_Alternative
		{
			get
			{
				return m_fE_m_Alternative;
			}
			set
			{
				if (m_bStandardProfile == false)m_fE_m_Alternative = value;
			}
		}

		/// <summary>
		/// The room height.
		/// </summary>
		public float fh_Ne
		{
			get
			{
				return m_fh_Ne;
			}
			set
			{
				if (m_bStandardProfile == false)m_fh_Ne = value;
			}
		}

		/// <summary>
		/// The additional cooling load factor.
		/// </summary>
		public float fk_A
		{
			get
			{
				return m_fk_A;
			}
			set
			{
				if (m_bStandardProfile == false)m_fk_A = value;
			}
		}

		/// <summary>
		/// The thermal storage capacity per unit floor area / per m²
		/// </summary>
		public float fC_A_m
		{
			get
			{
				return m_fC_A_m;
			}
			set
			{
				if (m_bStandardProfile == false)m_fC_A_m = value;
			}
		}

		/// <summary>
		/// The extend of the shading system.
		/// </summary>
		public float fk
		{
			get
			{
				return m_fk;
			}
			set
			{
				if (m_bStandardProfile == false)m_fk = value;
			}
		}

		/// <summary>
		/// The building substance averaging factor above the raised floor / ceiling.
		/// </summary>
		public float fF_t_n
		{
			get
			{
				return m_fF_t_n;
			}
			set
			{
				if (m_bStandardProfile == false)m_fF_t_n = value;
			}
		}

		/// <summary>
		/// The internal heat gain due to people.
		/// </summary>
		public float fq_I_p
		{
			get
			{
				return m_fq_I_p;
			}
			set
			{
				if (m_bStandardProfile == false)m_fq_I_p = value;
			}
		}

		/// <summary>
		/// The internal heat gain due to machines / building services.
		/// </summary>
		public float fq_I_fac
		{
			get
			{
				return m_fq_I_fac;
			}
			set
			{
				if (m_bStandardProfile == false)m_fq_I_fac = value;
			}
		}

		/// <summary>
		/// The alternative internal heat gain due to machines / building services / lighting
		/// </summary>
		public float fq_I_fac_Alternative
		{
			get
			{
				return m_fq_I_fac_Alternative;
			}
			set
			{
				if (m_bStandardProfile == false)m_fq_I_fac_Alternative = value;
			}
		}

		/// <summary>
		/// The low level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.
		/// </summary>
		public P10PeopleDensityAndInternalGains OccupancyDensityLow
		{
			get
			{
				return m_OccupancyDensityLow;
			}
			set
			{
				if (m_bStandardProfile == false)m_OccupancyDensityLow = value;
			}
		}

		/// <summary>
		/// The medium level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.
		/// </summary>
		public P10PeopleDensityAndInternalGains OccupancyDensityMedium
		{
			get
			{
				return m_OccupancyDensityMedium;
			}
			set
			{
				if (m_bStandardProfile == false)m_OccupancyDensityMedium = value;
			}
		}

		/// <summary>
		/// The high level of occupancy density (persons/m²) and internal heat gains from people / electrical load in lighting / electrical load in building services.
		/// </summary>
		public P10PeopleDensityAndInternalGains OccupancyDensityHigh
		{
			get
			{
				return m_OccupancyDensityHigh;
			}
			set
			{
				if (m_bStandardProfile == false)m_OccupancyDensityHigh = value;
			}
		}

		/// <summary>
		/// The full operating hours people per day.
		/// </summary>
		public float fFullOperatingHoursPeople
		{
			get
			{
				return m_fFullOperatingHoursPeople;
			}
			set
			{
				if (m_bStandardProfile == false)m_fFullOperatingHoursPeople = value;
			}
		}

		/// <summary>
		/// The full operating hours machines / building services per day.
		/// </summary>
		public float fFullOperatingHoursFacilities
		{
			get
			{
				return m_fFullOperatingHoursFacilities;
			}
			set
			{
				if (m_bStandardProfile == false)m_fFullOperatingHoursFacilities = value;
			}
		}

		/// <summary>
		/// The operating factor of ventilation.
		/// </summary>
		public float fF_v
		{
			get
			{
				return m_fF_v;
			}
			set
			{
				if (m_bStandardProfile == false)m_fF_v = value;
			}
		}

		/// <summary>
		/// The efficiency of air recirculation.
		/// </summary>
		public float fk_2
		{
			get
			{
				return m_fk_2;
			}
			set
			{
				if (m_bStandardProfile == false)m_fk_2 = value;
			}
		}

		/// <summary>
		/// The enum for orientation / inclination
		/// </summary>
		public short sCharacteristic_Value_Table_for_P7
		{
			get
			{
				return m_sCharacteristic_Value_Table_for_P7;
			}
			set
			{
				if (m_bStandardProfile == false)m_sCharacteristic_Value_Table_for_P7 = value;
			}
		}

		/// <summary>
		/// The boolean value to determine the residential status.
		/// </summary>
		public bool bIsNonResidential
		{
			get
			{
				return m_bNonResidential;
			}
			set
			{
				if (m_bStandardProfile == false)m_bNonResidential = value;
			}
		}

		/// <summary>
		/// The additional building mass per m² heated floor area threshold value for correction.
		/// </summary>
		public float fa_TB
		{
			get
			{
				return m_fa_TB;
			}
			set
			{
				if (m_bStandardProfile == false)m_fa_TB = value;
			}
		}

		/// <summary>
		/// The additional internal heat gains of the building.
		/// </summary>
		public float fq_w_b
		{
			get
			{
				return m_fq_w_b;
			}
			set
			{
				if (m_bStandardProfile == false)m_fq_w_b = value;
			}
		}

		/// <summary>
		/// The usage depended and daily averaged volume flow of external air per m² usable floor area.
		/// </summary>
		public float fn_nutz
		{
			get
			{
				return m_fn_nutz;
			}
			set
			{
				if (m_bStandardProfile == false)m_fn_nutz = value;
			}
		}

		/// <summary>
		/// The usage depended and daily averaged volume flow of external air per m² usable floor area for demand control.
		/// </summary>
		public float fn_nutz_demand_depending
		{
			get
			{
				return m_fn_nutz_demand_depending;
			}
			set
			{
				if (m_bStandardProfile == false)m_fn_nutz_demand_depending = value;
			}
		}

		/// <summary>
		/// The mechanically induced, usage depended and daily averaged volume flow of external air per m² usable floor area.
		/// </summary>
		public float fn_mech
		{
			get
			{
				return m_fn_mech;
			}
			set
			{
				if (m_bStandardProfile == false)m_fn_mech = value;
			}
		}

		/// <summary>
		/// The mechanically induced, usage depended and daily averaged volume flow of external air per m² usable floor area for demand control.
		/// </summary>
		public float fn_mech_demand_depending
		{
			get
			{
				return m_fn_mech_demand_depending;
			}
			set
			{
				if (m_bStandardProfile == false)m_fn_mech_demand_depending = value;
			}
		}

		/// <summary>
		/// The internal heat sources in the specified application include a term for lighting of residential use
		/// </summary>
		public bool bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse
		{
			get
			{
				return m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse;
			}
			set
			{
				if (m_bStandardProfile == false)m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = value;
			}
		}

		/// <summary>
		/// Gets or sets the reference count.
		/// </summary>
		/// <value>The reference count.</value>
		public int iReferenceCount
		{
			get { return m_iReferenceCount; }
			// Not guarded by the standard-profile lock, so counting works on standard profiles as
			// well.
			set { m_iReferenceCount = value; }
		}

		/// <summary>
		/// Gets or sets a value indicating whether this instance is a standard profile.
		/// </summary>
		/// <value>
		///   <c>true</c> if this instance is a standard profile; otherwise, <c>false</c>.
		/// </value>
		public bool bIsStandardProfile
		{
			get
			{
				return m_bStandardProfile;
			}
			// Assignments are discarded; the flag changes only through CheckIfStandardProfile or
			// deserialization.
			set {}
		}


		/// <summary>
		/// Gets or sets the enum possible mode demand controlled ventilation.
		/// </summary>
		/// <value>
		/// The enum possible mode demand controlled ventilation.
		/// </value>
		public short enumPossibleModeDemandControlledVentilation
		{
			get { return m_enumPossibleModeDemandControlledVentilation; }
			// This and the following unguarded setters stay writable on standard profiles.
			set { m_enumPossibleModeDemandControlledVentilation = value; }
		}
		
		/// <summary>
		/// Gets the occupancy density.
		/// </summary>
		/// <param name="penumOccupancyDensity">The enum occupancy density.</param>
		/// <returns>The based occupancy densities on level.</returns>
		public P10PeopleDensityAndInternalGains GetOccupancyDensity(short penumOccupancyDensity)
		{
			// The levels are fixed as 0 low, 1 medium and 2 high, matching the three occupancy
			// fields.
			switch (penumOccupancyDensity)
			{
				case 0: //low
				return m_OccupancyDensityLow;
				case 1: // medium
					return m_OccupancyDensityMedium;
				case 2: //high
					return m_OccupancyDensityHigh;
				default:
					// Any other level returns a fresh zero-valued object named "null" instead of
					// throwing, so callers get zero gains rather than an exception.
					return new P10PeopleDensityAndInternalGains("null", 0, 0, 0);
			}
		}

		/// <summary>
		/// Determines the possible conditioning from the heating and cooling setpoints and the fan operation.
		/// </summary>
		private void PossibleConditioningCalculation()
		{
			// Heating needs both the heating setpoint and the minimum heating temperature above
			// 0.0001; a single zero means no heating.
			bool bHeating = false;
			// Cooling or ventilation is assumed until all three of cooling setpoint, cooling
			// maximum and fan usage factor compare equal to zero.
			bool bCoolingOrVentilation = true;

			if (m_ftheta_i_h_setpoint > 0.0001f && m_ftheta_i_h_min > 0.0001f)
			{
				bHeating = true;
			}

			// The non-short-circuit & evaluates all three comparisons; the result is the same as
			// with &&.
			if (Utilities.CompareFloats3(m_ftheta_i_c_setpoint, 0f) & Utilities.CompareFloats3(m_ftheta_i_c_max, 0f) & Utilities.CompareFloats3(m_ft_v_op_d, 0f))
			{
				bCoolingOrVentilation = false;
			}

			// Result codes: 0 = heating plus cooling/ventilation, 1 = heating only, 2 =
			// cooling/ventilation only, 3 = neither. For example setpoints 21/24 with h_min 17
			// give 0, and h_min 0 with the same cooling values gives 2.
			if (bHeating)
			{
				if (bCoolingOrVentilation)
					m_enumPossibleConditioning = 0;
				else
					m_enumPossibleConditioning = 1;
			}
			else
			{
				if (bCoolingOrVentilation)
					m_enumPossibleConditioning = 2;
				else
					m_enumPossibleConditioning = 3;
			}
		}

		/// <summary>
		/// Determines whether the minimum external air flow is based on people, area, both or none.
		/// </summary>
		private void MinimumExternalAirFlowCouldBeBasedOnCalculation()
		{
			// Only strictly positive rates count; zero or negative values are treated as absent.
			bool bArea = false;
			bool bPeople = false;

			if (m_fV_dot_a_area > 0)
			{
				bArea = true;
			}

			if (m_fV_dot_a_people > 0)
			{
				bPeople = true;
			}

			// Result codes: 0 = people only, 1 = area only, 2 = both, 3 = neither. For example 0
			// per person and 1.5 per area gives 1.
			if (bArea)
			{
				if (bPeople)
					m_enumMinimumExternalAirFlowCouldBeBasedOn = 2;
				else
					m_enumMinimumExternalAirFlowCouldBeBasedOn = 1;
			}
			else
			{
				if (bPeople)
					m_enumMinimumExternalAirFlowCouldBeBasedOn = 0;
				else
					m_enumMinimumExternalAirFlowCouldBeBasedOn = 3;
			}
		}

		/// <summary>
		/// Gets the volume flow of external air for geb.
		/// </summary>
		/// <value>The volume flow of external air for geb.</value>
		public float fV_dot_a_Geb
		{
			get { return m_fV_dot_a_Geb; }
			// Unguarded: stays writable on standard profiles.
			set { m_fV_dot_a_Geb = value; }
		}

		/// <summary>
		/// Gets the efficiency of thermal storage under hypothesis of complete shutdown overnight.
		/// </summary>
		/// <value>The efficiency of thermal storage under hypothesis of complete shutdown overnight.</value>
		public float fC_RLT
		{
			get { return m_fC_RLT; }
			set { m_fC_RLT = value; }
		}

		/// <summary>
		/// Gets the mean equivalent usage time.
		/// </summary>
		/// <value>The mean equivalent usage.</value>
		public float fF_RLT
		{
			get { return m_fF_RLT; }
			set { m_fF_RLT = value; }
		}
		/// <summary>
		/// Gets the adjustment based on demand strategy
		/// </summary>
		/// <value>The adjustment based on demand strategy.</value>
		public float[] DeltaTheta_EMS
		{
			get { return m_DeltaTheta_EMS; }
			// The array reference is stored as given; callers that keep it can still change its
			// contents later.
			set { m_DeltaTheta_EMS = value; }
		}

		/// <summary>
		/// Gets factors adapt.
		/// </summary>
		/// <value>The f_adapt.</value>
		public float[] f_adapt
		{
			get { return m_f_adapt; }
			// Defaults to four ones; a replacement array is stored by reference, like
			// DeltaTheta_EMS.
			set { m_f_adapt = value; }
		}

		/// <summary>
		/// Gets the internal heat gain due to machines / building services.
		/// </summary>
		/// <value>The qel_b.</value>
		public float fq_el_b
		{
			get { return m_fq_el_b; }
			set { m_fq_el_b = value; }
		}

		/// <summary>
		/// Gets the overnight cooling of the building without usage.
		/// </summary>
		/// <value>The overnight cooling.</value>
		public float fk_VB
		{
			get { return m_fk_VB; }
			set { m_fk_VB = value; }
		}



		/// <summary>
		/// Sets the standard profile flag if the object ID names a DIN standardprofile.
		/// </summary>
		public void CheckIfStandardProfile()
		{
			// Resets first so that an ID outside the list below always unlocks the profile; the
			// flag is never left over from a previous ID.
			m_bStandardProfile = false;

			// Matching is exact and case-sensitive; an ID that differs only in case or spacing is
			// not treated as a standard profile. This list and the setters' m_bStandardProfile
			// guards decide together which profiles are read-only.
			switch (m_strObjectID)
			{
				case "u01_Single_Office":
				case "u26_fair_congress":
				case "u02_office_small":
				case "u04_meeting_room":
				case "u05_counter_area":
				case "u03_office_big":
				case "u09_auditorium":
				case "u11_hotel_room":
				case "u13_restaurant":
				case "u36_Laboratory":
				case "u06_retail_store_no_cooling":
				case "w01_ResidentialBuilding_EFH":
				case "w02_ResidentialBuilding_MFH":
				case "u07_retail_store_with_cooling":
				case "u33_parking_garage_public_use":
				case "u08_classroom_school":
				case "u18_auxiliary_spaces":
				case "u19_circulation_area":
				case "u29_library_freehand":
				case "u10_bed_room":
				case "u12_canteen":
				case "u14_kitchen_in_nonresidental_buildings":
				case "u15_kitchen_prearrangement_storage":
				case "u16_toilet_sanitary_facilities":
				case "u17_miscellaneous_lounge":
				case "u28_library_reading_room":
				case "u20_storage_plant_archive":
				case "u21_computer_centre":
				case "u22_workshop_assembly_production":
				case "u37_ExaminationAndTreatmentRooms":
				case "u23_spectator_area":
				case "u24_foyer":
				case "u25_stage":
				case "u34_Sauna":
				case "u27_exhibition_room_museum":
				case "u30_library_repository":
				case "u31_sports_hall":
				case "u35_FitnessRoom":
				case "u38_SpecialCare":
				case "u32_parking_garage_private_office_use":
				case "u22_1_CommercialAndIndustrialHall_RoughWork":
				case "u22_2_CommercialAndIndustrialHall_FineWork":
				case "u22_3_CommercialAndIndustrialHall_FineWork":
				case "u22_2_CommercialAndIndustrialHall_MediumWork":
				case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
				case "u39_CorridorsOfGeneralCareAreas":
				case "u41_StorehousesAndLogisticsBuildings":
					m_bStandardProfile = true;
					break;

			}
		}


		/// <summary>
		/// The UserProfile Constructor for deserializing.
		/// </summary>
		/// <param name="info">Prop for serializing.</param>
		/// <param name="context">The context.</param>
		protected P10UserProfile(SerializationInfo info, StreamingContext context)
			: base(info, context, 0)
		{
			// The stored version number gates every optional field read below; each branch
			// supplies defaults for streams written before that field existed, so a new field must
			// get its own version check and a bumped m_SerVersionP10UserProfile.
			int version = info.GetInt32("m_SerVersionP10UserProfile");

			// Fields read here without a version check must be present in every stream; GetSingle
			// throws SerializationException when a name is missing.
			m_fBegin_nutz_d = info.GetSingle("m_fBegin_nutz_d");
			m_fEnd_nutz_d = info.GetSingle("m_fEnd_nutz_d");
			m_ft_nutz_d = info.GetSingle("m_ft_nutz_d");
			m_fd_nutz_a = info.GetSingle("m_fd_nutz_a");
			m_ft_day = info.GetSingle("m_ft_day");
			m_ft_night = info.GetSingle("m_ft_night");
			m_fBegin_v_op_d = info.GetSingle("m_fBegin_v_op_d");
			m_fEnd_v_op_d = info.GetSingle("m_fEnd_v_op_d");
			m_ft_v_op_d = info.GetSingle("m_ft_v_op_d");
			m_fd_op_a = info.GetSingle("m_fd_op_a");
			m_fBegin_h_op_d = info.GetSingle("m_fBegin_h_op_d");
			m_fEnd_h_op_d = info.GetSingle("m_fEnd_h_op_d");
			m_ft_h_op_d = info.GetSingle("m_ft_h_op_d");
			m_ftheta_i_h_setpoint = info.GetSingle("m_ftheta_i_h_setpoint");
			m_ftheta_i_c_setpoint = info.GetSingle("m_ftheta_i_c_setpoint");
			m_ftheta_i_h_min = info.GetSingle("m_ftheta_i_h_min");
			m_ftheta_i_c_max = info.GetSingle("m_ftheta_i_c_max");
			m_fdelta_theta_i_NA = info.GetSingle("m_fdelta_theta_i_NA");
			m_enumHumidificationRequirement = info.GetInt16("m_enumHumidificationRequirement");
			m_fV_dot_a = info.GetSingle("m_fV_dot_a");
			m_fV_dot_a_people = info.GetSingle("m_fV_dot_a_people");
			m_fV_dot_a_area = info.GetSingle("m_fV_dot_a_area");
			m_fV_dot_a_area_Alternative = info.GetSingle("m_fV_dot_a_area_Alternative");
			m_fV_dot_a_mech_min_experience = info.GetSingle("m_fV_dot_a_mech_min_experience");
			m_fV_dot_a_mech_max_experience = info.GetSingle("m_fV_dot_a_mech_max_experience");
			m_fV_dot_a_mech_min_onlyAir_experience = info.GetSingle("m_fV_dot_a_mech_min_onlyAir_experience");
			m_fV_dot_a_mech_max_onlyAir_experience = info.GetSingle("m_fV_dot_a_mech_max_onlyAir_experience");
			m_fE_m = info.GetSingle("m_fE_m");
			m_fE_m_Alternative = info.GetSingle("m_fE_m_Alternative");
			m_fh_Ne = info.GetSingle("m_fh_Ne");
			m_fk_A = info.GetSingle("m_fk_A");
			m_fC_A_m = info.GetSingle("m_fC_A_m");
			m_fk = info.GetSingle("m_fk");
			m_fF_t_n = info.GetSingle("m_fF_t_n");
			m_fq_I_p = info.GetSingle("m_fq_I_p");
			m_fq_I_fac = info.GetSingle("m_fq_I_fac");
			m_OccupancyDensityLow = (P10PeopleDensityAndInternalGains)info.GetValue("m_OccupancyDensityLow", typeof(P10PeopleDensityAndInternalGains));
			m_OccupancyDensityMedium = (P10PeopleDensityAndInternalGains)info.GetValue("m_OccupancyDensityMedium", typeof(P10PeopleDensityAndInternalGains));
			m_OccupancyDensityHigh = (P10PeopleDensityAndInternalGains)info.GetValue("m_OccupancyDensityHigh", typeof(P10PeopleDensityAndInternalGains));
			m_fFullOperatingHoursPeople = info.GetSingle("m_fFullOperatingHoursPeople");
			m_fFullOperatingHoursFacilities = info.GetSingle("m_fFullOperatingHoursFacilities");
			m_fF_v = info.GetSingle("m_fF_v");
			m_fk_2 = info.GetSingle("m_fk_2");
			m_sCharacteristic_Value_Table_for_P7 = info.GetInt16("m_sCharacteristic_Value_Table_for_P7");
			m_iReferenceCount = info.GetInt32("m_iReferenceCount");

			// Streams older than 20000 carry neither alternative value, so both fall back to 0.
			if (version < 20000)
			{
				m_fq_I_fac_Alternative = 0.0f;
				m_ftheta_i_c_max_Alternative = 0.0f;
			}
			else
			{
				m_fq_I_fac_Alternative = info.GetSingle("m_fq_I_fac_Alternative");
				m_ftheta_i_c_max_Alternative = info.GetSingle("m_ftheta_i_c_max_Alternative");
			}

			// Before 20013 the residential block did not exist; such profiles load as
			// non-residential with zero air-flow and heat-gain extras.
			if (version < 20013)
			{
				m_bNonResidential = true;

				m_fa_TB = 0.0f;
				m_fq_w_b = 0.0f;
				m_fn_nutz = 0;
				m_fn_nutz_demand_depending = 0;
				m_fn_mech = 0;
				m_fn_mech_demand_depending = 0;
				m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = false;
			}
			else
			{
				// The stored name is "m_bIsNonResidential", not the field name; GetObjectData
				// writes the same key, and the two must stay in step.
				m_bNonResidential = info.GetBoolean("m_bIsNonResidential");

				m_fa_TB = info.GetSingle("m_fa_TB");
				m_fq_w_b = info.GetSingle("m_fq_w_b");
				m_fn_nutz = info.GetSingle("m_fn_nutz");
				m_fn_nutz_demand_depending = info.GetSingle("m_fn_nutz_demand_depending");
				m_fn_mech = info.GetSingle("m_fn_mech");
				m_fn_mech_demand_depending = info.GetSingle("m_fn_mech_demand_depending");
			}

			// Streams older than 20100 have no stored flag and load as standard profiles; the
			// CheckIfStandardProfile call at the end then recomputes the flag from the object ID
			// in every case.
			if (version < 20100)
			{
				m_bStandardProfile = true;
			}
			else
			{
				m_bStandardProfile = info.GetBoolean("m_bStandardProfile");
			}

			// From 20013 until 20112 the same flag was stored under a different key, so those
			// streams are read from that key.
			if (version < 20112)
			{
				if (version >= 20013)
					m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = info.GetBoolean("m_bLightingIncludedInInternalGainsForResidentialUse");
			}
			else
			{
				m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse = info.GetBoolean("m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse");
			}

			// Fields added in 30026 and later keep their field initializers when absent: zero
			// scalars, a zeroed DeltaTheta_EMS array and f_adapt of four ones.
			if (version >= 30026)
			{
				m_enumPossibleModeDemandControlledVentilation = info.GetInt16("m_enumPossibleModeDemandControlledVentilation");
				m_fV_dot_a_Geb = info.GetSingle("m_fV_dot_a_Geb");
				m_fC_RLT = info.GetSingle("m_fC_RLT");
				m_fF_RLT = info.GetSingle("m_fF_RLT");
			}
			if (version >= 30045)
			{
				
				m_DeltaTheta_EMS=(float[])info.GetValue("m_DeltaTheta_EMS",typeof(float[]));
				m_f_adapt=(float[])info.GetValue("m_f_adapt",typeof(float[]));
			}

			if (version >= 49970)
			{
				m_fq_el_b = info.GetSingle("m_fq_el_b");
			}

			if (version >= 49971)
			{
				m_fk_VB = info.GetSingle("m_fk_VB");
			}

			// Both derived enums are recomputed rather than read, so their stored state can never
			// disagree with the loaded setpoints and air flows.
			PossibleConditioningCalculation();

			// This overrides the flag read above: the object ID alone decides whether the profile
			// is locked.
			CheckIfStandardProfile();
			MinimumExternalAirFlowCouldBeBasedOnCalculation();
		}


		/// <summary>
		/// Implement of Interface ISerializable. The UserProfile serializer.
		/// </summary>
		/// <param name="info">Prop for serializing.</param>
		/// <param name="context">The context.</param>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The version is written first and is always the current one; readers rely on it to
			// choose which keys exist.
			info.AddValue("m_SerVersionP10UserProfile", m_SerVersionP10UserProfile);

			// Base fields are written between the version and this class's fields; the key names,
			// not the order, are what the deserializing constructor depends on.
			base.GetObjectData(info, context);

			info.AddValue("m_fBegin_nutz_d", m_fBegin_nutz_d);
			info.AddValue("m_fEnd_nutz_d", m_fEnd_nutz_d);
			info.AddValue("m_ft_nutz_d", m_ft_nutz_d);
			info.AddValue("m_fd_nutz_a", m_fd_nutz_a);
			info.AddValue("m_ft_day", m_ft_day);
			info.AddValue("m_ft_night", m_ft_night);
			info.AddValue("m_fBegin_v_op_d", m_fBegin_v_op_d);
			info.AddValue("m_fEnd_v_op_d", m_fEnd_v_op_d);
			info.AddValue("m_ft_v_op_d", m_ft_v_op_d);
			info.AddValue("m_fd_op_a", m_fd_op_a);
			info.AddValue("m_fBegin_h_op_d", m_fBegin_h_op_d);
			info.AddValue("m_fEnd_h_op_d", m_fEnd_h_op_d);
			info.AddValue("m_ft_h_op_d", m_ft_h_op_d);
			info.AddValue("m_ftheta_i_h_setpoint", m_ftheta_i_h_setpoint);
			info.AddValue("m_ftheta_i_c_setpoint", m_ftheta_i_c_setpoint);
			info.AddValue("m_ftheta_i_h_min", m_ftheta_i_h_min);
			info.AddValue("m_ftheta_i_c_max", m_ftheta_i_c_max);
			info.AddValue("m_ftheta_i_c_max_Alternative", m_ftheta_i_c_max_Alternative);
			info.AddValue("m_fdelta_theta_i_NA", m_fdelta_theta_i_NA);
			info.AddValue("m_enumHumidificationRequirement", m_enumHumidificationRequirement);
			info.AddValue("m_fV_dot_a", m_fV_dot_a);
			info.AddValue("m_fV_dot_a_people", m_fV_dot_a_people);
			info.AddValue("m_fV_dot_a_area", m_fV_dot_a_area);
			info.AddValue("m_fV_dot_a_area_Alternative", m_fV_dot_a_area_Alternative);
			info.AddValue("m_fV_dot_a_mech_min_experience", m_fV_dot_a_mech_min_experience);
			info.AddValue("m_fV_dot_a_mech_max_experience", m_fV_dot_a_mech_max_experience);
			info.AddValue("m_fV_dot_a_mech_min_onlyAir_experience", m_fV_dot_a_mech_min_onlyAir_experience);
			info.AddValue("m_fV_dot_a_mech_max_onlyAir_experience", m_fV_dot_a_mech_max_onlyAir_experience);
			info.AddValue("m_fE_m", m_fE_m);
			info.AddValue("m_fE_m_Alternative", m_fE_m_Alternative);
			info.AddValue("m_fh_Ne", m_fh_Ne);
			info.AddValue("m_fk_A", m_fk_A);
			info.AddValue("m_fC_A_m", m_fC_A_m);
			info.AddValue("m_fk", m_fk);
			info.AddValue("m_fF_t_n", m_fF_t_n);
			info.AddValue("m_fq_I_p", m_fq_I_p);
			info.AddValue("m_fq_I_fac", m_fq_I_fac);
			info.AddValue("m_fq_I_fac_Alternative", m_fq_I_fac_Alternative);
			info.AddValue("m_OccupancyDensityLow", m_OccupancyDensityLow);
			info.AddValue("m_OccupancyDensityMedium", m_OccupancyDensityMedium);
			info.AddValue("m_OccupancyDensityHigh", m_OccupancyDensityHigh);
			info.AddValue("m_fFullOperatingHoursPeople", m_fFullOperatingHoursPeople);
			info.AddValue("m_fFullOperatingHoursFacilities", m_fFullOperatingHoursFacilities);
			info.AddValue("m_fF_v", m_fF_v);
			info.AddValue("m_fk_2", m_fk_2);
			info.AddValue("m_sCharacteristic_Value_Table_for_P7", m_sCharacteristic_Value_Table_for_P7);
			// Key name differs from the field name; see the matching read in the deserializing
			// constructor.
			info.AddValue("m_bIsNonResidential", m_bNonResidential);
			info.AddValue("m_fa_TB", m_fa_TB);
			info.AddValue("m_fq_w_b", m_fq_w_b);
			info.AddValue("m_fn_nutz", m_fn_nutz);
			info.AddValue("m_fn_nutz_demand_depending", m_fn_nutz_demand_depending);
			info.AddValue("m_fn_mech", m_fn_mech);
			info.AddValue("m_fn_mech_demand_depending", m_fn_mech_demand_depending);
			// Written only under the current key; the old key is read only for versions below
			// 20112.
			info.AddValue("m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse", m_bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse);
			info.AddValue("m_iReferenceCount", m_iReferenceCount);
			info.AddValue("m_bStandardProfile", m_bStandardProfile);
			info.AddValue("m_enumPossibleModeDemandControlledVentilation", m_enumPossibleModeDemandControlledVentilation);
			info.AddValue("m_fV_dot_a_Geb", m_fV_dot_a_Geb);
			info.AddValue("m_fC_RLT", m_fC_RLT);
			info.AddValue("m_fF_RLT", m_fF_RLT);
			info.AddValue("m_DeltaTheta_EMS", m_DeltaTheta_EMS);
			info.AddValue("m_f_adapt", m_f_adapt);
			info.AddValue("m_fq_el_b", m_fq_el_b);
			info.AddValue("m_fk_VB", m_fk_VB);
		}
	}
}
