/*
 * Carries the final energy of one energy source. This covers its identity, its conversion factors
 * (non-renewable and total primary energy factor, calorific value ratio, CO2), five energy
 * quantities (total, in, out, produced, produced and used) and nine monthly alpha_f values. Only
 * the five quantities take part in arithmetic: Add, operator +, operator * and MultiplyWithFactor
 * combine or scale them, and every one of these paths except Add ends with AddUp. Results of the
 * operators take their identity and factors from the left operand. The alpha_f values are carried
 * over only by the copy constructor. The two Convert methods rescale the quantities by ff_HS_HI.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P1Navigator
{
	/// <summary>
	/// Endenergiebedarf
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1FinalEnergyValues: ICloneable, ISerializable
	{
		public string strEnergySourceID {get; set;} = "";
		public string strEnergySourceName {get; set;} = "";
		/// <summary>
		/// Defaults of 1 mean no conversion. The Convert methods treat an ff_HS_HI of exactly 1 as
		/// nothing to do.
		/// </summary>
		public float fConversionFactor {get; set;} = 1; // fp,nren
		public float fConversionFactorTotal {get; set;} = 1; // fp,tot
		public float ff_HS_HI {get; set;} = 1; // fhsInhi
		public float fCO2 {get; set;} = 0; // fCO2
		/// <summary>
		/// Type and category come from the source or from the constructor arguments. P1FinalEnergy
		/// uses TypeOfEnergySource.In to pick what goes into the non-renewable total.
		/// </summary>
		public DIN18599Enumerations.P1Enums.TypeOfEnergySource enTypeOfEnergySource {get; set;}
		public DIN18599Enumerations.P1Enums.CategoryEnergySource enCategoryOfEnergySource {get; set;}

		/// <summary>
		/// Backing fields for the five energy quantities. Each starts as a new default object, so
		/// AddUp and the operators can run on a freshly built instance.
		/// </summary>
		P1EnergyTotalValues m_Q_f = new P1EnergyTotalValues();
		P1EnergyIn m_Q_f_in = new P1EnergyIn();
		P1EnergyOut m_Q_f_out = new P1EnergyOut();
		P1EnergyProduced m_Q_f_prod = new P1EnergyProduced();
		P1EnergyProduced m_Q_f_prod_used = new P1EnergyProduced();

		/// <summary>
		/// Monthly alpha_f values. No method in this class computes them; they are only copied,
		/// reset and exposed through the properties below.
		/// </summary>
		P0MonthlyValue malpha_f_use = new P0MonthlyValue();
		P0MonthlyValue malpha_f_use_renewable = new P0MonthlyValue();
		P0MonthlyValue malpha_f_use_electricity = new P0MonthlyValue();
		P0MonthlyValue malpha_f_out = new P0MonthlyValue();
		P0MonthlyValue malpha_f_self = new P0MonthlyValue();
		P0MonthlyValue malpha_f_self_renewable = new P0MonthlyValue();
		P0MonthlyValue malpha_f_self_electricity = new P0MonthlyValue();
		P0MonthlyValue malpha_f_self_withoutelectricity = new P0MonthlyValue();
		/// <summary>
		/// Unlike the other eight alpha_f values, this one is built with 1, and Reset restores it
		/// with Reset(1).
		/// </summary>
		P0MonthlyValue malpha_f_in = new P0MonthlyValue(1);
		/// <summary>
		/// Standardkonstruktor der P1FinalEnergyValues-Klasse
		/// </summary>
		public P1FinalEnergyValues()
		{
		}
		/// <summary>
		/// Konstruktor einer Kopie eines bestehendes P1FinalEnergyValues-Objektes (Copy-Konstruktor)
		/// </summary>
		/// <param name="pExist">zu kopierendes P1FinalEnergyValues-Objekt</param>
		public P1FinalEnergyValues(P1FinalEnergyValues pExist)
		{
			// Scalars are copied directly. Every quantity and alpha_f value goes through its own
			// copy constructor, so the copy gets new member objects instead of pExist's.
			this.strEnergySourceID  = pExist.strEnergySourceID;
			this.strEnergySourceName = pExist.strEnergySourceName;
			this.fConversionFactor = pExist.fConversionFactor;
			this.fConversionFactorTotal = pExist.fConversionFactorTotal;
			this.ff_HS_HI		= pExist.ff_HS_HI;
			this.fCO2			= pExist.fCO2;
			this.enTypeOfEnergySource = pExist.enTypeOfEnergySource;
			this.enCategoryOfEnergySource = pExist.enCategoryOfEnergySource;

			this.Q_f			= new P1EnergyTotalValues(pExist.Q_f);
			this.Q_f_in			= new P1EnergyIn(pExist.Q_f_in);
			this.Q_f_out		= new P1EnergyOut(pExist.Q_f_out);
			this.Q_f_prod		= new P1EnergyProduced(pExist.Q_f_prod);
			this.Q_f_prod_used	= new P1EnergyProduced(pExist.Q_f_prod_used);
		
			this.alpha_f_use  = new P0MonthlyValue(pExist.alpha_f_use);
			this.alpha_f_use_renewable	= new P0MonthlyValue(pExist.alpha_f_use_renewable);
			this.alpha_f_use_electricity	= new P0MonthlyValue(pExist.alpha_f_use_electricity);
			this.alpha_f_out  = new P0MonthlyValue(pExist.alpha_f_out);
			this.alpha_f_self = new P0MonthlyValue(pExist.alpha_f_self);
			this.alpha_f_self_renewable	= new P0MonthlyValue(pExist.alpha_f_self_renewable);
			this.alpha_f_self_electricity	= new P0MonthlyValue(pExist.alpha_f_self_electricity);
			this.alpha_f_self_withoutelectricity = new P0MonthlyValue(pExist.alpha_f_self_withoutelectricity);
			this.alpha_f_in = new P0MonthlyValue(pExist.alpha_f_in);
		}

		public P1FinalEnergyValues(P1EnergySource theEnergySource)
		{
			// A null source leaves all defaults in place: empty ID and name, factors of 1 and CO2
			// of 0.
			if(theEnergySource == null)
				return;

			this.strEnergySourceID = theEnergySource.strObjectID;
			this.strEnergySourceName = theEnergySource.strName;
			this.fConversionFactor = theEnergySource.ff_p_notRenewable;
			this.fConversionFactorTotal = theEnergySource.ff_p_total;
			this.ff_HS_HI		= theEnergySource.ff_HS_HI;
			this.fCO2			= theEnergySource.fCO2;

			this.enTypeOfEnergySource = theEnergySource.enTypeOfEnergySource;
			this.enCategoryOfEnergySource = theEnergySource.enCategory;
		}

		public P1FinalEnergyValues(string pIDEnergySource, DIN18599Enumerations.P1Enums.TypeOfEnergySource pTypeOfEnergySource, 
										DIN18599Enumerations.P1Enums.CategoryEnergySource pCategoryOfEnergySource)
			{
			// With no source object available, the name is the ID and the factors take their
			// neutral values.
			this.strEnergySourceID = pIDEnergySource;
			this.strEnergySourceName = pIDEnergySource;
			this.fConversionFactor = 1;
			this.fConversionFactorTotal = 1;
			this.ff_HS_HI		= 1;
			this.fCO2			= 0;

			this.enTypeOfEnergySource = pTypeOfEnergySource;
			this.enCategoryOfEnergySource = pCategoryOfEnergySource;
		}

		public void Reset()
		{
			// Resets every quantity and alpha_f value in place, so member objects a caller holds
			// stay attached. The type and category enums keep their values.
			this.strEnergySourceID = "";
			this.strEnergySourceName = "";
			this.fConversionFactor = 1;
			this.fConversionFactorTotal = 1;
			this.ff_HS_HI		= 1;
			this.fCO2			= 1;
			this.Q_f.Reset();
			this.Q_f_in.Reset();
			this.Q_f_out.Reset();
			this.Q_f_prod.Reset();
			this.Q_f_prod_used.Reset();
			this.alpha_f_use.Reset();
			this.alpha_f_use_renewable.Reset();
			this.alpha_f_use_electricity.Reset();
			this.alpha_f_out.Reset();
			this.alpha_f_self.Reset();
			this.alpha_f_self_renewable.Reset();
			this.alpha_f_self_electricity.Reset();
			this.alpha_f_self_withoutelectricity.Reset();
			this.alpha_f_in.Reset(1);
		}

		public void AddUp()
		{
			// Refreshes only the five quantities; the alpha_f values are left as they are.
			Q_f_in.AddUp();
			Q_f_out.AddUp();
			Q_f_prod.AddUp();
			Q_f_prod_used.AddUp();
			Q_f.AddUp();
		}

		#region Properties
		public P1EnergyTotalValues Q_f
		{
			get
			{
				return m_Q_f;
			}
			set
			{
				m_Q_f = value;
			}
		}
		public P1EnergyIn Q_f_in
		{
			get
			{
				return m_Q_f_in;
			}
			set
			{
				m_Q_f_in = value;
			}
		}

		public P1EnergyOut Q_f_out
		{
			get
			{
				return m_Q_f_out;
			}
			set
			{
				m_Q_f_out = value;
			}
		}
		
		public P1EnergyProduced Q_f_prod
		{
			get
			{
				return m_Q_f_prod;
			}
			set
			{
				m_Q_f_prod = value;
			}
		}

		public P1EnergyProduced Q_f_prod_used
		{
			get
			{
				return m_Q_f_prod_used;
			}
			set
			{
				m_Q_f_prod_used = value;
			}
		}

		public P0MonthlyValue alpha_f_use
		{
			get
			{
				return malpha_f_use;
			}
			set
			{
				malpha_f_use = value;
			}
		}

		public P0MonthlyValue alpha_f_use_renewable
		{
			get
			{
				return malpha_f_use_renewable;
			}
			set
			{
				malpha_f_use_renewable = value;
			}
		}

		public P0MonthlyValue alpha_f_use_electricity
		{
			get
			{
				return malpha_f_use_electricity;
			}
			set
			{
				malpha_f_use_electricity = value;
			}
		}

		public P0MonthlyValue alpha_f_out
		{
			get
			{
				return malpha_f_out;
			}
			set
			{
				malpha_f_out = value;
			}
		}

		public P0MonthlyValue alpha_f_self
		{
			get
			{
				return malpha_f_self;
			}
			set
			{
				malpha_f_self = value;
			}
		}

		public P0MonthlyValue alpha_f_self_renewable
		{
			get
			{
				return malpha_f_self_renewable;
			}
			set
			{
				malpha_f_self_renewable = value;
			}
		}

		public P0MonthlyValue alpha_f_self_electricity
		{
			get
			{
				return malpha_f_self_electricity;
			}
			set
			{
				malpha_f_self_electricity = value;
			}
		}

		public P0MonthlyValue alpha_f_self_withoutelectricity
		{
			get
			{
				return malpha_f_self_withoutelectricity;
			}
			set
			{
				malpha_f_self_withoutelectricity = value;
			}
		}

		public P0MonthlyValue alpha_f_in
		{
			get
			{
				return malpha_f_in;
			}
			set
			{
				malpha_f_in = value;
			}
		}

		#endregion
		#region Clone und Serialize
		public object Clone()
		{
			return new P1FinalEnergyValues(this);
		}

		public P1FinalEnergyValues CloneThis()
		{
			return new P1FinalEnergyValues(this);
		}
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
		}
		#endregion Clone und Serialize

		#region Operatoren
		/// <summary>
		/// In-place sum of the five quantities. Identity, factors and alpha_f values stay those of
		/// this object. Unlike operator +, no AddUp follows, so totals are refreshed only by a
		/// later AddUp.
		/// </summary>
		public void Add(P1FinalEnergyValues pVal)
		{
			this.Q_f += pVal.Q_f;
			this.Q_f_in += pVal.Q_f_in;
			this.Q_f_out += pVal.Q_f_out;
			this.Q_f_prod += pVal.Q_f_prod;
			this.Q_f_prod_used += pVal.Q_f_prod_used;
		}
		public static P1FinalEnergyValues operator + (P1FinalEnergyValues pObject1, P1FinalEnergyValues pObject2)
		{
			// The result takes ID, name, factors, type and category from pObject1 only, so operand
			// order decides its identity: gas + electricity is labeled gas. Its alpha_f values are
			// fresh defaults, not sums.
			P1FinalEnergyValues resultE = new P1FinalEnergyValues();

			resultE.strEnergySourceID  = pObject1.strEnergySourceID;
			resultE.strEnergySourceName = pObject1.strEnergySourceName;
			resultE.fConversionFactor  = pObject1.fConversionFactor;
			resultE.fConversionFactorTotal  = pObject1.fConversionFactorTotal;
			resultE.ff_HS_HI		= pObject1.ff_HS_HI;
			resultE.fCO2			= pObject1.fCO2;
			resultE.enTypeOfEnergySource = pObject1.enTypeOfEnergySource;
			resultE.enCategoryOfEnergySource = pObject1.enCategoryOfEnergySource;

			resultE.Q_f_in	 = pObject1.Q_f_in + pObject2.Q_f_in;
			resultE.Q_f_out  = pObject1.Q_f_out + pObject2.Q_f_out;
			resultE.Q_f_prod = pObject1.Q_f_prod + pObject2.Q_f_prod;
			resultE.Q_f =  pObject1.Q_f + pObject2.Q_f;
			resultE.Q_f_prod_used  = pObject1.Q_f_prod_used + pObject2.Q_f_prod_used;

			resultE.AddUp();
			return resultE;
		}

		/// <summary>
		/// Scales the five quantities in place and then runs AddUp. Identity, factors and alpha_f
		/// values are left unchanged.
		/// </summary>
		public void MultiplyWithFactor(float fFactor)
		{
			this.Q_f		*= fFactor;
			this.Q_f_in		*= fFactor;
			this.Q_f_out	*= fFactor;
			this.Q_f_prod	*= fFactor;
			this.Q_f_prod_used	*= fFactor;
			this.AddUp();
		}


		public static P1FinalEnergyValues operator * (P1FinalEnergyValues pObject1, float fMult)
		{
			// Follows the same pattern as operator +: identity comes from pObject1, the five
			// scaled quantities go into a new object, and its alpha_f values start at their
			// defaults.
			P1FinalEnergyValues resultE = new P1FinalEnergyValues();

			resultE.strEnergySourceID  = pObject1.strEnergySourceID;
			resultE.strEnergySourceName = pObject1.strEnergySourceName;
			resultE.fConversionFactor  = pObject1.fConversionFactor;
			resultE.fConversionFactorTotal  = pObject1.fConversionFactorTotal;
			resultE.ff_HS_HI		= pObject1.ff_HS_HI;
			resultE.fCO2			= pObject1.fCO2;
			resultE.enTypeOfEnergySource = pObject1.enTypeOfEnergySource;
			resultE.enCategoryOfEnergySource = pObject1.enCategoryOfEnergySource;

			resultE.Q_f_in	 = pObject1.Q_f_in * fMult;
			resultE.Q_f_out  = pObject1.Q_f_out * fMult;
			resultE.Q_f_prod = pObject1.Q_f_prod * fMult;
			resultE.Q_f_prod_used = pObject1.Q_f_prod_used * fMult;
			resultE.Q_f = pObject1.Q_f * fMult;

			resultE.AddUp();
			return resultE;
		}
		#endregion

		/// <summary>
		/// Divides all five quantities by ff_HS_HI, so with ff_HS_HI = 1.11 a value of 111 becomes
		/// 100. Ratios at or below 0.01 are skipped to avoid dividing by a value near zero, and
		/// exactly 1 is a no-op. ff_HS_HI itself is not changed, so a second call divides again.
		/// </summary>
		public void ConvertToRelatedToLowerCalorificValue()
		{
			if(this.ff_HS_HI <= 0.01)
				return;

			if(this.ff_HS_HI == 1)
				return;

			this.MultiplyWithFactor(1/ff_HS_HI);
		}
		/// <summary>
		/// Inverse of the method above: it multiplies by ff_HS_HI under the same guards, so with
		/// 1.11 a value of 100 becomes 111, undoing an earlier lower-value conversion.
		/// </summary>
		public void ConvertToRelatedToUpperCalorificValue()
		{
			if(this.ff_HS_HI <= 0.01)
				return;

			if(this.ff_HS_HI == 1)
				return;

			this.MultiplyWithFactor(ff_HS_HI);
		}
	}
}
