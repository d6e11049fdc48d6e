using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P6ResidentialVentilation;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Ventilation input of a zone (DIN V 18599-2, -6, -10): airtightness, design air flows, the
	/// mechanical ventilation of a non-residential zone and the domains of residential
	/// ventilation systems.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0ZoneVentilation : P0BaseClass, ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_SerVersionP0ZoneVentilation = 10702;
		#endregion
		#region members
		// airtightness category (DIN18599Enumerations.P2Enums.AirTightness)
		protected short m_enumAirTightness;
		// air change rate at 50 Pa n_50 given by the user [1/h]
		protected float m_fn_50_design;
		// air permeability at 50 Pa q_50 given by the user [m³/(m²h)]
		protected float m_fq_50_design;
		// wind shielding coefficient e_wind given by the user
		protected float m_fe_wind_design;
		// wind shielding coefficient f_wind given by the user
		protected float m_ff_wind_design;
		// design outside air volume flow of the building ventilation [m³/h]
		protected float m_fV_dot_a_Geb_design;
		// design factor F_RLT of a demand controlled ventilation
		protected float m_fF_RLT_design;
		// design factor C_RLT of a demand controlled ventilation
		protected float m_fC_RLT_design;
		// design area of the openings for window ventilation [m²]
		protected float m_fA_f_design;
		// design air change rate of a residential zone [1/h]
		protected float m_fn_nutzResidential_design;
		// share of the heating of the zone covered by residential ventilation
		protected float m_fShareHeatingByRV;
		// share of the heating covered by residential ventilation given by the user
		protected float m_fShareHeatingByRV_design;
		// sensor class of a demand controlled ventilation (DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality)
		protected short m_enumSensorClassDemandControlledVentilation;
		// location of an unconditioned zone relative to the building enclosure
		protected short m_enumLocatedInBuilding;
		// the zone has an air transfer device to adjacent zones
		protected bool m_bHasAirTransferDevice;
		// height of the double skin facade z_GDF [m]
		protected float m_fz_GDF_design;
		// area of the double skin facade A_GDF [m²]
		protected float m_fA_GDF;
		// distance between the layers of a double skin facade [m]
		protected float m_fDistanceLayersOfDoubleSkinFacades;
		// monthly air change coefficients of a double skin facade
		protected P0MonthlyValue m_c_v_GDF = new P0MonthlyValue();
		// monthly design air change rates of an unconditioned zone [1/h]
		protected P0MonthlyValue m_n_ue_design = new P0MonthlyValue();
		// calculate the supply air temperatures with the simplified approach of part 2
		protected bool m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2;
		// heat recovery rate used by the simplified approach of part 2
		protected float m_fHeatRecoveryRateForSimplifiedApporachFromP2;
		// domains of residential ventilation systems in this zone (P6RVDomain)
		protected SOLRETECArrayList m_DomainsForMechanicalVentilationForResidentialZones = new SOLRETECArrayList();
		// mechanical ventilation of a non-residential zone
		protected DIN18599DataModel.P3AirConditioning.P3ACDomain m_MechanicalVentilationForNonResZone = new DIN18599DataModel.P3AirConditioning.P3ACDomain();
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0ZoneVentilation()
		{
		}
		/// <summary>
		/// initializing constructor
		/// </summary>
		public P0ZoneVentilation(DIN18599Building pBuilding)
		{
			this.m_Building = pBuilding;
			this.m_MechanicalVentilationForNonResZone.Building = pBuilding;
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public P0ZoneVentilation(P0ZoneVentilation pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_enumAirTightness = pExistingObject.m_enumAirTightness;
			this.m_fn_50_design = pExistingObject.m_fn_50_design;
			this.m_fq_50_design = pExistingObject.m_fq_50_design;
			this.m_fe_wind_design = pExistingObject.m_fe_wind_design;
			this.m_ff_wind_design = pExistingObject.m_ff_wind_design;
			this.m_fV_dot_a_Geb_design = pExistingObject.m_fV_dot_a_Geb_design;
			this.m_fF_RLT_design = pExistingObject.m_fF_RLT_design;
			this.m_fC_RLT_design = pExistingObject.m_fC_RLT_design;
			this.m_fA_f_design = pExistingObject.m_fA_f_design;
			this.m_fn_nutzResidential_design = pExistingObject.m_fn_nutzResidential_design;
			this.m_fShareHeatingByRV = pExistingObject.m_fShareHeatingByRV;
			this.m_fShareHeatingByRV_design = pExistingObject.m_fShareHeatingByRV_design;
			this.m_enumSensorClassDemandControlledVentilation = pExistingObject.m_enumSensorClassDemandControlledVentilation;
			this.m_enumLocatedInBuilding = pExistingObject.m_enumLocatedInBuilding;
			this.m_bHasAirTransferDevice = pExistingObject.m_bHasAirTransferDevice;
			this.m_fz_GDF_design = pExistingObject.m_fz_GDF_design;
			this.m_fA_GDF = pExistingObject.m_fA_GDF;
			this.m_fDistanceLayersOfDoubleSkinFacades = pExistingObject.m_fDistanceLayersOfDoubleSkinFacades;
			if(pExistingObject.m_c_v_GDF != null)
				this.m_c_v_GDF = new P0MonthlyValue(pExistingObject.m_c_v_GDF);
			if(pExistingObject.m_n_ue_design != null)
				this.m_n_ue_design = new P0MonthlyValue(pExistingObject.m_n_ue_design);
			this.m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2 = pExistingObject.m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2;
			this.m_fHeatRecoveryRateForSimplifiedApporachFromP2 = pExistingObject.m_fHeatRecoveryRateForSimplifiedApporachFromP2;
			if(pExistingObject.m_DomainsForMechanicalVentilationForResidentialZones != null)
				this.m_DomainsForMechanicalVentilationForResidentialZones = new SOLRETECArrayList(pExistingObject.m_DomainsForMechanicalVentilationForResidentialZones);
			if(pExistingObject.m_MechanicalVentilationForNonResZone != null)
				this.m_MechanicalVentilationForNonResZone = new DIN18599DataModel.P3AirConditioning.P3ACDomain(pExistingObject.m_MechanicalVentilationForNonResZone);
		}
		#endregion
		#region cloning
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0ZoneVentilation(this);
		}
		/// <summary>
		/// cloning function (inherited from IClonable, needed for COM visibility)
		/// </summary>
		public object Clone()
		{
			return this.CloneThis();
		}
		/// <summary>
		/// deep cloning - non virtual version
		/// </summary>
		public P0ZoneVentilation CloneThis()
		{
			return new P0ZoneVentilation(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// airtightness category (DIN18599Enumerations.P2Enums.AirTightness)
		/// </summary>
		public short enumAirTightness
		{
			get { return this.m_enumAirTightness; }
			set { this.m_enumAirTightness = value; }
		}
		/// <summary>
		/// air change rate at 50 Pa n_50 given by the user [1/h]
		/// </summary>
		public float fn_50_design
		{
			get { return this.m_fn_50_design; }
			set { this.m_fn_50_design = value; }
		}
		/// <summary>
		/// air permeability at 50 Pa q_50 given by the user [m³/(m²h)]
		/// </summary>
		public float fq_50_design
		{
			get { return this.m_fq_50_design; }
			set { this.m_fq_50_design = value; }
		}
		/// <summary>
		/// wind shielding coefficient e_wind given by the user
		/// </summary>
		public float fe_wind_design
		{
			get { return this.m_fe_wind_design; }
			set { this.m_fe_wind_design = value; }
		}
		/// <summary>
		/// wind shielding coefficient f_wind given by the user
		/// </summary>
		public float ff_wind_design
		{
			get { return this.m_ff_wind_design; }
			set { this.m_ff_wind_design = value; }
		}
		/// <summary>
		/// design outside air volume flow of the building ventilation [m³/h]
		/// </summary>
		public float fV_dot_a_Geb_design
		{
			get { return this.m_fV_dot_a_Geb_design; }
			set { this.m_fV_dot_a_Geb_design = value; }
		}
		/// <summary>
		/// design factor F_RLT of a demand controlled ventilation
		/// </summary>
		public float fF_RLT_design
		{
			get { return this.m_fF_RLT_design; }
			set { this.m_fF_RLT_design = value; }
		}
		/// <summary>
		/// design factor C_RLT of a demand controlled ventilation
		/// </summary>
		public float fC_RLT_design
		{
			get { return this.m_fC_RLT_design; }
			set { this.m_fC_RLT_design = value; }
		}
		/// <summary>
		/// design area of the openings for window ventilation [m²]
		/// </summary>
		public float fA_f_design
		{
			get { return this.m_fA_f_design; }
			set { this.m_fA_f_design = value; }
		}
		/// <summary>
		/// design air change rate of a residential zone [1/h]
		/// </summary>
		public float fn_nutzResidential_design
		{
			get { return this.m_fn_nutzResidential_design; }
			set { this.m_fn_nutzResidential_design = value; }
		}
		/// <summary>
		/// share of the heating of the zone covered by residential ventilation
		/// </summary>
		public float fShareHeatingByRV
		{
			get { return this.m_fShareHeatingByRV; }
			set { this.m_fShareHeatingByRV = value; }
		}
		/// <summary>
		/// share of the heating covered by residential ventilation given by the user
		/// </summary>
		public float fShareHeatingByRV_design
		{
			get { return this.m_fShareHeatingByRV_design; }
			set { this.m_fShareHeatingByRV_design = value; }
		}
		/// <summary>
		/// sensor class of a demand controlled ventilation (DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality)
		/// </summary>
		public short enumSensorClassDemandControlledVentilation
		{
			get { return this.m_enumSensorClassDemandControlledVentilation; }
			set { this.m_enumSensorClassDemandControlledVentilation = value; }
		}
		/// <summary>
		/// location of an unconditioned zone relative to the building enclosure
		/// </summary>
		public short enumLocatedInBuilding
		{
			get { return this.m_enumLocatedInBuilding; }
			set { this.m_enumLocatedInBuilding = value; }
		}
		/// <summary>
		/// the zone has an air transfer device to adjacent zones
		/// </summary>
		public bool bHasAirTransferDevice
		{
			get { return this.m_bHasAirTransferDevice; }
			set { this.m_bHasAirTransferDevice = value; }
		}
		/// <summary>
		/// height of the double skin facade z_GDF [m]
		/// </summary>
		public float fz_GDF_design
		{
			get { return this.m_fz_GDF_design; }
			set { this.m_fz_GDF_design = value; }
		}
		/// <summary>
		/// area of the double skin facade A_GDF [m²]
		/// </summary>
		public float fA_GDF
		{
			get { return this.m_fA_GDF; }
			set { this.m_fA_GDF = value; }
		}
		/// <summary>
		/// distance between the layers of a double skin facade [m]
		/// </summary>
		public float fDistanceLayersOfDoubleSkinFacades
		{
			get { return this.m_fDistanceLayersOfDoubleSkinFacades; }
			set { this.m_fDistanceLayersOfDoubleSkinFacades = value; }
		}
		/// <summary>
		/// monthly air change coefficients of a double skin facade
		/// </summary>
		public P0MonthlyValue c_v_GDF
		{
			get { return this.m_c_v_GDF; }
			set { this.m_c_v_GDF = value; }
		}
		/// <summary>
		/// monthly design air change rates of an unconditioned zone [1/h]
		/// </summary>
		public P0MonthlyValue n_ue_design
		{
			get { return this.m_n_ue_design; }
			set { this.m_n_ue_design = value; }
		}
		/// <summary>
		/// calculate the supply air temperatures with the simplified approach of part 2
		/// </summary>
		public bool bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2
		{
			get { return this.m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2; }
			set { this.m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2 = value; }
		}
		/// <summary>
		/// heat recovery rate used by the simplified approach of part 2
		/// </summary>
		public float fHeatRecoveryRateForSimplifiedApporachFromP2
		{
			get { return this.m_fHeatRecoveryRateForSimplifiedApporachFromP2; }
			set { this.m_fHeatRecoveryRateForSimplifiedApporachFromP2 = value; }
		}
		/// <summary>
		/// domains of residential ventilation systems in this zone (P6RVDomain)
		/// </summary>
		public SOLRETECArrayList DomainsForMechanicalVentilationForResidentialZones
		{
			get { return this.m_DomainsForMechanicalVentilationForResidentialZones; }
			set { this.m_DomainsForMechanicalVentilationForResidentialZones = value; }
		}
		/// <summary>
		/// mechanical ventilation of a non-residential zone
		/// </summary>
		public DIN18599DataModel.P3AirConditioning.P3ACDomain MechanicalVentilationForNonResZone
		{
			get { return this.m_MechanicalVentilationForNonResZone; }
			set { this.m_MechanicalVentilationForNonResZone = value; }
		}
		/// <summary>
		/// airtightness category
		/// </summary>
		public DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness enAirTightness
		{
			get { return (DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness)this.m_enumAirTightness; }
			set { this.m_enumAirTightness = (short)value; }
		}
		/// <summary>
		/// sensor class of a demand controlled ventilation
		/// </summary>
		public DIN18599DataModel.DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality enSensorClassDemandControlledVentilation
		{
			get { return (DIN18599DataModel.DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality)this.m_enumSensorClassDemandControlledVentilation; }
			set { this.m_enumSensorClassDemandControlledVentilation = (short)value; }
		}
		#endregion
		#region methods
		/// <summary>
		/// Creates a new domain of a residential ventilation system in this zone. An existing ID
		/// returns the existing domain unchanged.
		/// </summary>
		public P6RVDomain AddDomainForMechanicalVentilationForResidentialZone(string pID, string pName)
		{
			P6RVDomain theDomain = this.GetDomainForMechanicalVentilationForResidentialZone(pID);
			if (theDomain != null)
				return theDomain;

			theDomain = new P6RVDomain(pID, pName);
			theDomain.Building = this.m_Building;
			this.m_DomainsForMechanicalVentilationForResidentialZones.Add(theDomain);
			return theDomain;
		}
		/// <summary>
		/// Returns the domain of a residential ventilation system with this ID, or null.
		/// </summary>
		public P6RVDomain GetDomainForMechanicalVentilationForResidentialZone(string pID)
		{
			foreach (P6RVDomain theDomain in this.m_DomainsForMechanicalVentilationForResidentialZones)
			{
				if (theDomain.strObjectID == pID)
					return theDomain;
			}
			return null;
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0ZoneVentilation(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_enumAirTightness = info.GetInt16("m_enumAirTightness");
			this.m_fn_50_design = info.GetSingle("m_fn_50_design");
			this.m_fq_50_design = info.GetSingle("m_fq_50_design");
			this.m_fe_wind_design = info.GetSingle("m_fe_wind_design");
			this.m_ff_wind_design = info.GetSingle("m_ff_wind_design");
			this.m_fV_dot_a_Geb_design = info.GetSingle("m_fV_dot_a_Geb_design");
			this.m_fF_RLT_design = info.GetSingle("m_fF_RLT_design");
			this.m_fC_RLT_design = info.GetSingle("m_fC_RLT_design");
			this.m_fA_f_design = info.GetSingle("m_fA_f_design");
			this.m_fn_nutzResidential_design = info.GetSingle("m_fn_nutzResidential_design");
			this.m_fShareHeatingByRV = info.GetSingle("m_fShareHeatingByRV");
			this.m_fShareHeatingByRV_design = info.GetSingle("m_fShareHeatingByRV_design");
			this.m_enumSensorClassDemandControlledVentilation = info.GetInt16("m_enumSensorClassDemandControlledVentilation");
			this.m_enumLocatedInBuilding = info.GetInt16("m_enumLocatedInBuilding");
			this.m_bHasAirTransferDevice = info.GetBoolean("m_bHasAirTransferDevice");
			this.m_fz_GDF_design = info.GetSingle("m_fz_GDF_design");
			this.m_fA_GDF = info.GetSingle("m_fA_GDF");
			this.m_fDistanceLayersOfDoubleSkinFacades = info.GetSingle("m_fDistanceLayersOfDoubleSkinFacades");
			this.m_c_v_GDF = (P0MonthlyValue)info.GetValue("m_c_v_GDF", typeof(P0MonthlyValue));
			this.m_n_ue_design = (P0MonthlyValue)info.GetValue("m_n_ue_design", typeof(P0MonthlyValue));
			this.m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2 = info.GetBoolean("m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2");
			this.m_fHeatRecoveryRateForSimplifiedApporachFromP2 = info.GetSingle("m_fHeatRecoveryRateForSimplifiedApporachFromP2");
			this.m_DomainsForMechanicalVentilationForResidentialZones = (SOLRETECArrayList)info.GetValue("m_DomainsForMechanicalVentilationForResidentialZones", typeof(SOLRETECArrayList));
			this.m_MechanicalVentilationForNonResZone = (DIN18599DataModel.P3AirConditioning.P3ACDomain)info.GetValue("m_MechanicalVentilationForNonResZone", typeof(DIN18599DataModel.P3AirConditioning.P3ACDomain));
			this.m_SerVersionP0ZoneVentilation = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0ZoneVentilation", this.m_SerVersionP0ZoneVentilation);
			base.GetObjectData(info, context);
			info.AddValue("m_enumAirTightness", this.m_enumAirTightness);
			info.AddValue("m_fn_50_design", this.m_fn_50_design);
			info.AddValue("m_fq_50_design", this.m_fq_50_design);
			info.AddValue("m_fe_wind_design", this.m_fe_wind_design);
			info.AddValue("m_ff_wind_design", this.m_ff_wind_design);
			info.AddValue("m_fV_dot_a_Geb_design", this.m_fV_dot_a_Geb_design);
			info.AddValue("m_fF_RLT_design", this.m_fF_RLT_design);
			info.AddValue("m_fC_RLT_design", this.m_fC_RLT_design);
			info.AddValue("m_fA_f_design", this.m_fA_f_design);
			info.AddValue("m_fn_nutzResidential_design", this.m_fn_nutzResidential_design);
			info.AddValue("m_fShareHeatingByRV", this.m_fShareHeatingByRV);
			info.AddValue("m_fShareHeatingByRV_design", this.m_fShareHeatingByRV_design);
			info.AddValue("m_enumSensorClassDemandControlledVentilation", this.m_enumSensorClassDemandControlledVentilation);
			info.AddValue("m_enumLocatedInBuilding", this.m_enumLocatedInBuilding);
			info.AddValue("m_bHasAirTransferDevice", this.m_bHasAirTransferDevice);
			info.AddValue("m_fz_GDF_design", this.m_fz_GDF_design);
			info.AddValue("m_fA_GDF", this.m_fA_GDF);
			info.AddValue("m_fDistanceLayersOfDoubleSkinFacades", this.m_fDistanceLayersOfDoubleSkinFacades);
			info.AddValue("m_c_v_GDF", this.m_c_v_GDF);
			info.AddValue("m_n_ue_design", this.m_n_ue_design);
			info.AddValue("m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2", this.m_bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2);
			info.AddValue("m_fHeatRecoveryRateForSimplifiedApporachFromP2", this.m_fHeatRecoveryRateForSimplifiedApporachFromP2);
			info.AddValue("m_DomainsForMechanicalVentilationForResidentialZones", this.m_DomainsForMechanicalVentilationForResidentialZones);
			info.AddValue("m_MechanicalVentilationForNonResZone", this.m_MechanicalVentilationForNonResZone);
		}
		#endregion
	}
}
