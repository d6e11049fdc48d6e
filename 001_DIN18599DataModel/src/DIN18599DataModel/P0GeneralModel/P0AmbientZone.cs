using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Zones a component of the cooling and air conditioning systems (emission, distribution)
	/// stands in, and the internal gains it gives to each of these zones per month.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0AmbientZone : ISerializable, ICloneable
	{
		/// <summary>
		/// version of serialization
		/// </summary>
		private int m_SerVersionP0AmbientZone = 10702;
		/// <summary>
		/// IDs of the zones the component stands in
		/// </summary>
		protected List<string> m_AmbientZone = new List<string>();
		/// <summary>
		/// monthly internal gains per zone ID (result, not saved)
		/// </summary>
		[NonSerialized]
		protected Dictionary<string, P0MonthlyValue> m_Q_I_by_Zone = new Dictionary<string, P0MonthlyValue>();

		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0AmbientZone()
		{
		}
		/// <summary>
		/// copy constructor (the zones are copied, the gains start empty)
		/// </summary>
		public P0AmbientZone(P0AmbientZone pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_AmbientZone = new List<string>(pExistingObject.m_AmbientZone);
		}
		public object Clone()
		{
			return this.CloneThis();
		}
		public P0AmbientZone CloneThis()
		{
			return new P0AmbientZone(this);
		}

		/// <summary>
		/// IDs of the zones the component stands in
		/// </summary>
		public List<string> AmbientZone
		{
			get { return this.m_AmbientZone; }
			set { this.m_AmbientZone = value; }
		}
		/// <summary>
		/// monthly internal gains per zone ID
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(false)]
		public Dictionary<string, P0MonthlyValue> Q_I_by_Zone
		{
			get { return this.m_Q_I_by_Zone; }
			set { this.m_Q_I_by_Zone = value; }
		}

		/// <summary>
		/// Adds the gain of one month (index 0..11) to the gains of the zone.
		/// </summary>
		public void AddGainsByZone(string pZoneID, float pValue, short pMonth)
		{
			P0MonthlyValue gains;
			if (!this.m_Q_I_by_Zone.TryGetValue(pZoneID, out gains))
			{
				gains = new P0MonthlyValue();
				this.m_Q_I_by_Zone.Add(pZoneID, gains);
			}
			gains[pMonth] += pValue;
		}

		#region serialization
		protected P0AmbientZone(SerializationInfo info, StreamingContext context)
		{
			this.m_AmbientZone = (List<string>)info.GetValue("m_AmbientZone", typeof(List<string>));
			this.m_SerVersionP0AmbientZone = 10702;
		}
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0AmbientZone", this.m_SerVersionP0AmbientZone);
			info.AddValue("m_AmbientZone", this.m_AmbientZone);
		}
		#endregion
	}
}
