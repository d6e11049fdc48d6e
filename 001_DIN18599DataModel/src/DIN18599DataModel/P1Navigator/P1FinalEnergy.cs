/*
 * Holds a building's final energy demand in three parts: one summary per energy source, kept in a
 * table keyed by source ID, plus a total and a non-renewable total. Callers fetch or create a
 * per-source summary through GetFinalEnergyByEnergySource and fill it. They then call AddUp to
 * total every summary. GetFinalEnergyToRelatedToLowerCalorificValue later converts each per-source
 * summary and rebuilds both totals from them. The building reference is used only when a summary
 * is created from an ID.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P1Navigator
{
	/// <summary>
	/// Endenergiebedarf
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1FinalEnergy : ICloneable
	{
		/// <summary>
		/// Set only by the building constructor. The copy constructor leaves it null, so a copy
		/// skips the availability check in the ID-based lookup.
		/// </summary>
		protected DIN18599Building m_Building;

		public bool bShowFinalEnergyBasedOnLowerCalorficValue {get; set;}

		public P1EnergySummary TotalFinalEnergy {get; set;} = new P1EnergySummary();

		public P1EnergySummary NonRenewableFinalEnergy {get; set;} = new P1EnergySummary();

		public SOLRETECHashtable FinalEnergyByEnergySource {get; set;} = new SOLRETECHashtable();

		public P1FinalEnergy()
		{}

		public P1FinalEnergy(DIN18599Building pBuilding)
		{
			m_Building = pBuilding;
		}
		public P1FinalEnergy(P1FinalEnergy pExist)
		{
			// Each per-source summary is copied into the new table under its own
			// strEnergySourceID, so the copy holds new summary objects rather than those of
			// pExist.
			foreach (P1EnergySummary pEnergySummary in pExist.FinalEnergyByEnergySource.Values)
			{
				this.FinalEnergyByEnergySource.Add(pEnergySummary.strEnergySourceID, new P1EnergySummary(pEnergySummary));
			}
			this.TotalFinalEnergy = new P1EnergySummary(pExist.TotalFinalEnergy);
			this.NonRenewableFinalEnergy = new P1EnergySummary(pExist.NonRenewableFinalEnergy);

			this.bShowFinalEnergyBasedOnLowerCalorficValue = pExist.bShowFinalEnergyBasedOnLowerCalorficValue;
		}
		#region Clone
		public object Clone()
		{
			return new P1FinalEnergy(this);
		}

		public P1FinalEnergy CloneThis()
		{
			return new P1FinalEnergy(this);
		}
		#endregion Clone
		#region Methoden
		public void AddUp()
		{
			this.TotalFinalEnergy.AddUp();
			this.NonRenewableFinalEnergy.AddUp();
			foreach(P1EnergySummary pEnergySummary in FinalEnergyByEnergySource.Values)
			{
				pEnergySummary.AddUp();
			}
		}

		/// <summary>
		/// Lookup-or-create: a null source gives null. Otherwise the table keeps one summary per
		/// strObjectID. A missing entry is built from the source's data and stored before it is
		/// returned, so later calls get the same object.
		/// </summary>
		public P1EnergySummary GetFinalEnergyByEnergySource(P1EnergySource pESrc)
		{
			if(pESrc == null)
				return null;

			P1EnergySummary pFE = (P1EnergySummary)this.FinalEnergyByEnergySource[pESrc.strObjectID];
			if(pFE==null)
			{
				pFE = new P1EnergySummary(pESrc);
				FinalEnergyByEnergySource.Add(pESrc.strObjectID, pFE);
			}

			return pFE;
		}

		public P1EnergySummary GetFinalEnergyByEnergySource(string pESrcID, P1Enums.TypeOfEnergySource pTypeOfEnergySource)
		{
			P1EnergySummary pFE = (P1EnergySummary)this.FinalEnergyByEnergySource[pESrcID];
			if(pFE==null)
			{
				// A summary created from an ID alone carries only the ID and the type. The
				// building is then asked about that ID, but the result of that call is not used
				// here.
				pFE = new P1EnergySummary(pESrcID, pTypeOfEnergySource);
				FinalEnergyByEnergySource.Add(pESrcID, pFE);
				// prüfen, ob man mehr Informationen zur Verfügung hat
				if(m_Building!= null)
				{
					m_Building.IsUsedEnergySourceAvailable(pESrcID);
				}
			}

			return pFE;
		}


		/// <summary>
		/// Replaces the three containers with new empty ones instead of clearing them. Any summary
		/// a caller still holds keeps its old values and is no longer part of this object.
		/// </summary>
		public void Reset()
		{
			this.TotalFinalEnergy = new P1EnergySummary();
			this.NonRenewableFinalEnergy = new P1EnergySummary();
			this.FinalEnergyByEnergySource = new SOLRETECHashtable();
		}

		/// <summary>
		/// wandelt den Endenergiebedarf in den auf den unteren Heizwert bezogenen Endenergiebedarf um
		/// </summary>
		public void GetFinalEnergyToRelatedToLowerCalorificValue ()
		{
			// Both totals start empty and are rebuilt from the per-source summaries. Summaries of
			// type In count in both totals; all others count only in the total. For example, an In
			// source of 90 and a source of another type of 10 give a total of 100 and a
			// non-renewable total of 90.
			P1EnergySummary pFE_new = new P1EnergySummary();	// enthält Endenergiebedarf bezogen auf den Heizwert
			P1EnergySummary pFE_non_new = new P1EnergySummary();	// enthält nicht erneuerbaren Endenergiebedarf bezogen auf den Heizwert
			
			// Bedarf umrechnen
			foreach (P1EnergySummary pFEByEnergySrc in FinalEnergyByEnergySource.Values)
			{
				// Gesamt-Endenergiebedarf je Monat
				pFEByEnergySrc.ConvertToRelatedToLowerCalorificValue();
				pFE_new += pFEByEnergySrc;

				// Nicht-erneuerbarer-Endenergiebedarf je Monat
				if(pFEByEnergySrc.enTypeOfEnergySource == P1Enums.TypeOfEnergySource.In)
				{
					pFE_non_new += pFEByEnergySrc;
				}
				// Once the summary's values are converted, its stored factor is set to 1, so it no
				// longer describes a conversion still to be applied.
				pFEByEnergySrc.ff_HS_HI = 1;
				
			}
			this.TotalFinalEnergy = pFE_new;
			this.NonRenewableFinalEnergy = pFE_non_new;
			this.bShowFinalEnergyBasedOnLowerCalorficValue = true;
		}

		#endregion Methoden
	}
}
