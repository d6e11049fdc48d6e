/*
 * Describes a transparent thermal insulation element with an obstruction object, winter and summer
 * radiation reduction factors, a shading-by-buildings setting and a large-component flag. The copy
 * constructor copies the obstruction and both factor objects, so the clone shares none of them.
 * Serialization writes all five fields, and when reading treats the large-component flag as
 * optional.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
    /// <summary>
    /// TransparentThermalInsulation with obstruction and reduction factors for radiation
    /// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2TransparentThermalInsulation : System.Runtime.Serialization.ISerializable, System.ICloneable
    {

        /// <summary>
        /// 
        /// </summary>
        private int m_SerVersionP2TransparentThermalInsulation = 10702;


        #region File Menu Commands

        /// <summary>
        /// 
        /// </summary>
        public P2TransparentThermalInsulation()
        {
            
        }


        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            // Returns CloneThis as object for ICloneable.
            return (object)CloneThis();
        }


        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public P2TransparentThermalInsulation CloneThis()
        {
            // Delegates to the internal copy constructor.
            return new P2TransparentThermalInsulation(this);
        }

        #endregion

        /// <summary>
        /// 
        /// </summary>
        /// <param name="pSource"></param>
        internal P2TransparentThermalInsulation(P2TransparentThermalInsulation pSource)
		{
			// A null source leaves the defaults: no obstruction, two new factor objects, shading
			// setting 0 and the flag false.
			if(pSource==null)
			{
				return;
			}

            // A null obstruction in the source stays null in the copy, because the field has no
            // initializer.
            if(pSource.m_Obstruction!=null)
			{
                this.m_Obstruction			= new P0Obstruction(pSource.m_Obstruction);
			}

            // Winter and summer factors are rebuilt through their copy constructors, so the clone
            // owns separate factor objects.
            this.m_F_s_winter				= new P2ReductionFactorsForRadiation(pSource.m_F_s_winter);

            this.m_F_s_summer				= new P2ReductionFactorsForRadiation(pSource.m_F_s_summer);

			// Shading setting and flag are value copies.
			this.m_enumCalculationShadingByBuildings	= pSource.m_enumCalculationShadingByBuildings;

            this.m_bIsLargeComponent = pSource.m_bIsLargeComponent; // 10557
  		}



		/// <summary>
		/// Window , transaprent thermalinsulation
		/// </summary>
		private P0Obstruction m_Obstruction;


		/// <summary>
		/// stores shading factor of environment
		/// </summary>
		private P2ReductionFactorsForRadiation m_F_s_winter = 
			new P2ReductionFactorsForRadiation();

		/// <summary>
		/// 
		/// </summary>
		private P2ReductionFactorsForRadiation m_F_s_summer = 
			new P2ReductionFactorsForRadiation();


		/// <summary>
		/// 
		/// </summary>
		private short m_enumCalculationShadingByBuildings;


		/// <summary>
		/// 
		/// </summary>
		private bool	m_bIsLargeComponent = false;



		#region Properties


		/// <summary>
		/// 
		/// </summary>
		public P0Obstruction Obstruction
		{
			set
			{
				this.m_Obstruction = value;
			}
			get
			{
				return 	this.m_Obstruction;
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public P2ReductionFactorsForRadiation F_s_winter
		{
			set
			{
				this.m_F_s_winter = value;
			}
			get
			{
				return 	 this.m_F_s_winter; 
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public P2ReductionFactorsForRadiation F_s_summer
		{
			set
			{
				this.m_F_s_summer  = value;
			}
			get
			{
				return 	 this.m_F_s_summer; 
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public short enumCalculationShadingByBuildings
		{
			set
			{
				this.m_enumCalculationShadingByBuildings = value;
			}
			get
			{
				return 	 this.m_enumCalculationShadingByBuildings; 
			}
		}


		/// <summary>
		/// </summary>
		public bool bIsLargeComponent
		{
			set
			{
                this.m_bIsLargeComponent = value;
			}
			get
			{
				
                return 	this.m_bIsLargeComponent; 
			}
		}

		#endregion

        #region Serialization


        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        protected P2TransparentThermalInsulation(SerializationInfo info, StreamingContext context)
		{
            // The first four keys are read unconditionally, so data missing one of them throws.
            this.m_Obstruction = (P0Obstruction)info.GetValue("m_Obstruction", typeof(P0Obstruction)); // 10555

            this.m_F_s_winter				= (P2ReductionFactorsForRadiation)info.GetValue("m_F_s_winter", typeof(P2ReductionFactorsForRadiation)); // 10555
			this.m_F_s_summer				= (P2ReductionFactorsForRadiation)info.GetValue("m_F_s_summer", typeof(P2ReductionFactorsForRadiation)); // 10555
			// The shading setting is stored as Int16 and read back as short.
			this.m_enumCalculationShadingByBuildings		= (short)info.GetInt16("m_enumCalculationShadingByBuildings"); // 10555


			// The large-component flag is read only when present. Data written without this key
			// keeps the default value false.
			foreach (SerializationEntry entry in info)
			{
				if (entry.Name == "m_bIsLargeComponent")
				{
					this.m_bIsLargeComponent = (bool)info.GetBoolean("m_bIsLargeComponent");  // 10557
					break;
				}
			}


			// The version is set rather than read, so saving again writes 10702.
			this.m_SerVersionP2TransparentThermalInsulation=10702;

		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The flag is always written, so data from this method always carries it, and the
			// reader's optional branch finds it.
			info.AddValue("m_SerVersionP2TransparentThermalInsulation",this.m_SerVersionP2TransparentThermalInsulation); // 10702
			info.AddValue("m_Obstruction",this.m_Obstruction); // 10555


			info.AddValue("m_F_s_winter",this.m_F_s_winter); // 10555
			info.AddValue("m_F_s_summer",this.m_F_s_summer); // 10555
			info.AddValue("m_enumCalculationShadingByBuildings",(short)this.m_enumCalculationShadingByBuildings); // 10555


			info.AddValue("m_bIsLargeComponent",(bool)this.m_bIsLargeComponent);  // 10557


		}

        #endregion
    }
}
