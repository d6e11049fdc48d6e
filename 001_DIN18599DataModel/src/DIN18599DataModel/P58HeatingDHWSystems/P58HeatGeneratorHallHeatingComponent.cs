using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

using DIN18599DataModel.P0GeneralModel;


namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Hall-heating generator whose generation efficiency is kept per month.
	/// </summary>
	[Serializable, ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class P58HeatGeneratorHallHeatingComponent  : P58HeatGeneratorComponent, ISerializable, ICloneable
	{
		// a copy function that is inherited from ICloneable
		/// <summary>
		///	Creats an identical carbon copy of the current class.
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P58HeatGeneratorHallHeatingComponent(this);
		
		}
		public object Clone()
		{
			return CloneThis();
		}
		public P58HeatGeneratorHallHeatingComponent CloneThis()
		{
			return new P58HeatGeneratorHallHeatingComponent(this);
		
		}

		/// <summary>
		/// Written as the stream version; loading switches to the monthly efficiency from 40016, so
		/// raise this when fields change.
		/// </summary>
		private int m_SerVersionP58HeatGeneratorHallHeatingComponent = 40017;


		//Member Variables

		private P0MonthlyValue m_Eta_h_gen = new P0MonthlyValue();

		#region Member Properties

		#endregion
		

		#region Contructors
		/// <summary>
		/// Sets up a new UGeneratorHallHeating with an existing one with the same content.
		/// </summary>
		/// <param name="pExistingObject"> the existing hall heating generator to take values from</param>
		public P58HeatGeneratorHallHeatingComponent(P58HeatGeneratorHallHeatingComponent pExistingObject)
			: base(pExistingObject)
		{
			// A null source leaves the base-copied state and the default empty monthly efficiency.
			if (pExistingObject == null)
				return;

			// Copies the monthly values into a new object so the clone and the source do not share
			// one efficiency set.
			if (pExistingObject.m_Eta_h_gen != null)
				m_Eta_h_gen = new P0MonthlyValue(pExistingObject.m_Eta_h_gen);

		}
 		/// <summary>
		///		Sets up and initializes a new instance of the UGeneratorHallHeating class.
		/// </summary>
		public P58HeatGeneratorHallHeatingComponent()
		{
		}
		~P58HeatGeneratorHallHeatingComponent()
		{
		}

		internal P58HeatGeneratorHallHeatingComponent(string strParentObjectID, string strParentObjectType, 
			DIN18599Building pBui) :
			base(strParentObjectID, strParentObjectType, pBui)
		{
		}

		#endregion

		internal void ResetValues()
		{
		}


		#region Member functions
		#endregion	

		#region Member Variables
		public P0MonthlyValue Eta_h_gen
		{
			get
			{
				return m_Eta_h_gen;
			}
            set
            {
                m_Eta_h_gen = value;
            }
        }
        #endregion

        #region Serialisation

        protected P58HeatGeneratorHallHeatingComponent(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
            int version = info.GetInt32("m_SerVersionP58HeatGeneratorHallHeatingComponent");

            // Versions before 40016 stored a single efficiency; it is set for every month and the
            // average is then recomputed, so older files load with a constant monthly value.
            if (version >= 40016)
            {
                m_Eta_h_gen = (P0MonthlyValue)info.GetValue("m_Eta_h_gen", typeof(P0MonthlyValue));
            }
            else
            {
                m_Eta_h_gen = new P0MonthlyValue();
                m_Eta_h_gen.SetConstantValues(info.GetSingle("m_feta_h_gen"));
                m_Eta_h_gen.AddUpAverage();
            }

        }

		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			// Serialisation Version
			info.AddValue("m_SerVersionP58HeatGeneratorHallHeatingComponent", m_SerVersionP58HeatGeneratorHallHeatingComponent);

			// Base data follows the version entry, matching the order the base constructor reads.
			base.GetObjectData(info, context);

            info.AddValue("m_Eta_h_gen", m_Eta_h_gen);
        }

        #endregion
    }
}
