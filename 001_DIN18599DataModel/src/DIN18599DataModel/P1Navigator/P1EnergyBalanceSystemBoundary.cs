using System;
using System.Collections.Generic;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
	/// <summary>
	/// Balance of a building at its system boundary, as final energy, primary energy or CO2
	/// equivalent: the energy delivered over the boundary (Q_in) in total and by energy source.
	/// The calculator adds every energy source to Q_in and then calls BalanceInAndOut, which forms
	/// the monthly and annual values of the balance.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1EnergyBalanceSystemBoundary : P0MonthlyValue
	{
		P1EnergyIn qin = new P1EnergyIn();
		List<P1EnergyInLCA> qinBySource = new List<P1EnergyInLCA>();

		public P1EnergyBalanceSystemBoundary()
		{
		}

		/// <summary>energy delivered over the system boundary</summary>
		public P1EnergyIn Q_in
		{
			get { return qin; }
			set { qin = value; }
		}

		/// <summary>energy delivered over the system boundary, one entry per energy source</summary>
		[ComVisible(false)]
		public List<P1EnergyInLCA> Q_in_ByEnergySource
		{
			get { return qinBySource; }
			set { qinBySource = value; }
		}

		/// <summary>
		/// Forms the annual sums of the delivered energy (in total and by source) and takes the
		/// delivered energy as the monthly and annual values of the balance.
		/// </summary>
		public void BalanceInAndOut()
		{
			qin.AddUp();
			foreach (P1EnergyInLCA lSource in qinBySource)
				lSource.AddUp();
			ImportP0MonthlyValue(qin);
		}
	}
}
