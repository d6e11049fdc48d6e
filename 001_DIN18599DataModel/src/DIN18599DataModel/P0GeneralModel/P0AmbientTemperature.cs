using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Ambient temperature of a component (generator, storage, pipe, heat source): where the
	/// component is placed (DIN18599Enumerations.P58Enums.HAmbientType), the zones it stands in
	/// and the monthly ambient temperatures and hours the calculators determine for it.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0AmbientTemperature : P0BaseClass, ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_SerVersionP0AmbientTemperature = 10702;
		#endregion
		#region members
		// placement of the component (P58Enums.HAmbientType)
		protected short m_enumAmbientType;
		// true for pipes and heat sources, false for generators and storages
		protected bool m_bIsDistributionOrSource;
		// IDs of the zones the component stands in (key and value are the zone ID)
		protected SOLRETECHashtable m_AmbientZone = new SOLRETECHashtable();
		// monthly ambient temperature theta_i [°C]
		protected P0MonthlyValue m_ftheta_i = new P0MonthlyValue();
		// monthly operating hours t_h [h]
		protected P0MonthlyValue m_ft_h = new P0MonthlyValue();
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0AmbientTemperature()
		{
		}
		/// <summary>
		/// initializing constructor; the ambient temperature carries the ID of its component
		/// </summary>
		public P0AmbientTemperature(DIN18599Building pBuilding, string pParentID, bool pIsDistributionOrSource)
			: base(pBuilding, pParentID, "")
		{
			this.m_bIsDistributionOrSource = pIsDistributionOrSource;
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public P0AmbientTemperature(P0AmbientTemperature pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_enumAmbientType = pExistingObject.m_enumAmbientType;
			this.m_bIsDistributionOrSource = pExistingObject.m_bIsDistributionOrSource;
			if(pExistingObject.m_AmbientZone != null)
				this.m_AmbientZone = new SOLRETECHashtable(pExistingObject.m_AmbientZone);
			if(pExistingObject.m_ftheta_i != null)
				this.m_ftheta_i = new P0MonthlyValue(pExistingObject.m_ftheta_i);
			if(pExistingObject.m_ft_h != null)
				this.m_ft_h = new P0MonthlyValue(pExistingObject.m_ft_h);
		}
		#endregion
		#region cloning
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0AmbientTemperature(this);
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
		public P0AmbientTemperature CloneThis()
		{
			return new P0AmbientTemperature(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// placement of the component (P58Enums.HAmbientType)
		/// </summary>
		public short enumAmbientType
		{
			get { return this.m_enumAmbientType; }
			set { this.m_enumAmbientType = value; }
		}
		/// <summary>
		/// true for pipes and heat sources, false for generators and storages
		/// </summary>
		public bool bIsDistributionOrSource
		{
			get { return this.m_bIsDistributionOrSource; }
			set { this.m_bIsDistributionOrSource = value; }
		}
		/// <summary>
		/// IDs of the zones the component stands in (key and value are the zone ID)
		/// </summary>
		public SOLRETECHashtable AmbientZone
		{
			get { return this.m_AmbientZone; }
			set { this.m_AmbientZone = value; }
		}
		/// <summary>
		/// monthly ambient temperature theta_i [°C]
		/// </summary>
		public P0MonthlyValue ftheta_i
		{
			get { return this.m_ftheta_i; }
			set { this.m_ftheta_i = value; }
		}
		/// <summary>
		/// monthly operating hours t_h [h]
		/// </summary>
		public P0MonthlyValue ft_h
		{
			get { return this.m_ft_h; }
			set { this.m_ft_h = value; }
		}
		#endregion
		#region methods
		/// <summary>
		/// Adds a zone the component stands in; a zone already linked is not added again.
		/// </summary>
		public void NewAmbientZoneLink(string pZoneID)
		{
			this.m_AmbientZone.Add(pZoneID, pZoneID);
		}
		/// <summary>
		/// sets the monthly temperatures and hours back to 0
		/// </summary>
		public void Reset()
		{
			this.m_ftheta_i.Reset();
			this.m_ft_h.Reset();
		}
		/// <summary>
		/// sets the monthly temperatures back to 0 before they are summed up again
		/// </summary>
		public void Reset_theta_i()
		{
			this.m_ftheta_i.Reset();
		}
		/// <summary>
		/// annual values: the mean temperature and the sum of the hours
		/// </summary>
		public void AddUp()
		{
			this.m_ftheta_i.AddUpAverage();
			this.m_ft_h.AddUp();
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0AmbientTemperature(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_enumAmbientType = info.GetInt16("m_enumAmbientType");
			this.m_bIsDistributionOrSource = info.GetBoolean("m_bIsDistributionOrSource");
			this.m_AmbientZone = (SOLRETECHashtable)info.GetValue("m_AmbientZone", typeof(SOLRETECHashtable));
			this.m_ftheta_i = (P0MonthlyValue)info.GetValue("m_ftheta_i", typeof(P0MonthlyValue));
			this.m_ft_h = (P0MonthlyValue)info.GetValue("m_ft_h", typeof(P0MonthlyValue));
			this.m_SerVersionP0AmbientTemperature = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0AmbientTemperature", this.m_SerVersionP0AmbientTemperature);
			base.GetObjectData(info, context);
			info.AddValue("m_enumAmbientType", this.m_enumAmbientType);
			info.AddValue("m_bIsDistributionOrSource", this.m_bIsDistributionOrSource);
			info.AddValue("m_AmbientZone", this.m_AmbientZone);
			info.AddValue("m_ftheta_i", this.m_ftheta_i);
			info.AddValue("m_ft_h", this.m_ft_h);
		}
		#endregion
	}
}
