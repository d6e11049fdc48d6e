/*
 * Collects a building's final energy per energy source in FinalEnergyByEnergySource, keyed by
 * source ID, with TotalFinalEnergy as the sum over all sources. Callers fetch or lazily create an
 * entry through a GetFinalEnergyByEnergySource overload and fill it. They then call AddUp and
 * SumFinalEnergy to refresh the totals. The flag bShowFinalEnergyBasedOnLowerCalorficValue records
 * which calorific basis the stored values are on, and the two conversion methods act only when the
 * flag says a switch is due.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class P1FinalEnergyBuilding : System.ICloneable
	{
		public P1FinalEnergyValues TotalFinalEnergy { get; set; } = new P1FinalEnergyValues();

		public SOLRETECHashtable FinalEnergyByEnergySource { get; set; } = new SOLRETECHashtable();

		public bool bShowFinalEnergyBasedOnLowerCalorficValue { get; set; }

		/// <summary>
		/// Set only by the constructor that takes a building; the copy constructor and operator *
		/// leave it null.
		/// </summary>
		protected DIN18599Building m_Building;

		public P1FinalEnergyBuilding()
		{
		}

		/// <summary>
		/// Deep copy: each entry is copied and re-keyed by its own strEnergySourceID, and the total
		/// and basis flag are copied too.
		/// </summary>
		public P1FinalEnergyBuilding(P1FinalEnergyBuilding pExist)
		{
			// Erst alle Energiequellen adden
			foreach (P1FinalEnergyValues l_FinalEnergyBySource in pExist.FinalEnergyByEnergySource.Values)
			{
				this.FinalEnergyByEnergySource.Add(l_FinalEnergyBySource.strEnergySourceID, new P1FinalEnergyValues(l_FinalEnergyBySource));
			}
			this.TotalFinalEnergy = new P1FinalEnergyValues(pExist.TotalFinalEnergy);
			this.bShowFinalEnergyBasedOnLowerCalorficValue = pExist.bShowFinalEnergyBasedOnLowerCalorficValue;
		}

		public P1FinalEnergyBuilding(DIN18599Building pBuilding)
		{
			this.m_Building = pBuilding;
		}

		/// <summary>
		/// Refreshes each entry and the total separately; it does not re-sum the entries into the
		/// total, which is what SumFinalEnergy does.
		/// </summary>
		public void AddUp()
		{
			foreach (P1FinalEnergyValues l_FinalEnergyValue in this.FinalEnergyByEnergySource.Values)
			{
				l_FinalEnergyValue.AddUp();
			}

			this.TotalFinalEnergy.AddUp();
		}

		/// <summary>
		/// A null lookup means the source has no entry yet, so one is created, stored under
		/// strObjectID and returned; later calls get the same instance.
		/// </summary>
		public P1FinalEnergyValues GetFinalEnergyByEnergySource(P1EnergySource theEnergySource)
		{
			P1FinalEnergyValues l_FinalEnergyValue = (P1FinalEnergyValues)this.FinalEnergyByEnergySource[theEnergySource.strObjectID];

			if (l_FinalEnergyValue == null)
			{
				l_FinalEnergyValue = new P1FinalEnergyValues(theEnergySource);
				this.FinalEnergyByEnergySource.Add(theEnergySource.strObjectID, l_FinalEnergyValue);
			}

			return (l_FinalEnergyValue);
		}

		/// <summary>
		/// Resolves the source on pBuilding only when no entry exists yet, and keys the new entry
		/// by strEnergySource.
		/// </summary>
		public P1FinalEnergyValues GetFinalEnergyByEnergySource(DIN18599Building pBuilding, string strEnergySource)
		{
			P1FinalEnergyValues l_FinalEnergyValue = (P1FinalEnergyValues)this.FinalEnergyByEnergySource[strEnergySource];

			if (l_FinalEnergyValue == null)
			{
				P1EnergySource theEnergySource = pBuilding.GetEnergySource(strEnergySource);
				l_FinalEnergyValue = new P1FinalEnergyValues(theEnergySource);
				this.FinalEnergyByEnergySource.Add(strEnergySource, l_FinalEnergyValue);
			}

			return (l_FinalEnergyValue);
		}

		public P1FinalEnergyValues GetFinalEnergyByEnergySource(string strEnergySource, P1Enums.TypeOfEnergySource pTypeOfEnergySource, P1Enums.CategoryEnergySource pCategoryOfEnergySource)
		{
			P1FinalEnergyValues l_FinalEnergyValue = (P1FinalEnergyValues)this.FinalEnergyByEnergySource[strEnergySource];

			if (l_FinalEnergyValue == null)
			{
				l_FinalEnergyValue = new P1FinalEnergyValues(strEnergySource, pTypeOfEnergySource, pCategoryOfEnergySource);
				this.FinalEnergyByEnergySource.Add(strEnergySource, l_FinalEnergyValue);
			}

			return (l_FinalEnergyValue);
		}

		/// <summary>
		/// Replaces the total and the table instead of clearing them, so references held elsewhere
		/// to the old objects keep their old data.
		/// </summary>
		public void Reset()
		{
			this.TotalFinalEnergy = new P1FinalEnergyValues();
			this.FinalEnergyByEnergySource = new SOLRETECHashtable();
		}

		public object Clone()
		{
			return (new P1FinalEnergyBuilding(this));
		}

		public P1FinalEnergyBuilding CloneThis()
		{
			return (new P1FinalEnergyBuilding(this));
		}

		// Alle Summieren der einzelnen Endenergieanteile
		public void SumFinalEnergy()
		{
			// The total is cleared before summing so repeated calls don't count twice; entries of
			// 100 and 50 give 150.
			this.TotalFinalEnergy.Reset();

			foreach (P1FinalEnergyValues l_FinalEnergyValue in this.FinalEnergyByEnergySource.Values)
			{
				this.TotalFinalEnergy += l_FinalEnergyValue;
			}
		}

		/// <summary>
		/// The scaled copy gets a new table and total; its basis flag is not carried over and stays
		/// false.
		/// </summary>
		public static P1FinalEnergyBuilding operator *(P1FinalEnergyBuilding o1, float fMult)
		{
			P1FinalEnergyBuilding l_Result = new P1FinalEnergyBuilding();

			foreach (P1FinalEnergyValues l_FinalEnergyValue in o1.FinalEnergyByEnergySource.Values)
			{
				l_Result.FinalEnergyByEnergySource.Add(l_FinalEnergyValue.strEnergySourceID, l_FinalEnergyValue * fMult);
			}

			l_Result.TotalFinalEnergy = o1.TotalFinalEnergy * fMult;

			return (l_Result);
		}

		/// <summary>
		/// The flag check means a second call does nothing, so values are never converted twice.
		/// The total is re-summed afterwards because it would otherwise still hold the old basis.
		/// </summary>
		public void ConvertFinalEnergyToRelatedToLowerCalorificValue()
		{
			if (this.bShowFinalEnergyBasedOnLowerCalorficValue == true)
				return;

			foreach (P1FinalEnergyValues l_FinalEnergyValue in this.FinalEnergyByEnergySource.Values)
			{
				l_FinalEnergyValue.ConvertToRelatedToLowerCalorificValue();
			}

			this.SumFinalEnergy();
			this.bShowFinalEnergyBasedOnLowerCalorficValue = true;
		}

		public void ConvertFinalEnergyToRelatedToUpperCalorificValue()
		{
			if (this.bShowFinalEnergyBasedOnLowerCalorficValue == false)
				return;

			foreach (P1FinalEnergyValues l_FinalEnergyValue in this.FinalEnergyByEnergySource.Values)
			{
				l_FinalEnergyValue.ConvertToRelatedToUpperCalorificValue();
			}

			this.SumFinalEnergy();
			this.bShowFinalEnergyBasedOnLowerCalorficValue = false;
		}
	}
}
