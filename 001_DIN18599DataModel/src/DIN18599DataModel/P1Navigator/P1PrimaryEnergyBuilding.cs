/*
 * Groups three primary-energy parts: a total Q_p, an in part Q_p_in and an out part Q_p_out. Every
 * operation is forwarded to each part in turn, and the class keeps no total of its own. The copy
 * constructor, Clone and the operators build new instances, whereas MultiplyWithFactor, AddUp and
 * Reset change the existing parts in place.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P1PrimaryEnergyBuilding : System.ICloneable
    {
        public P1EnergyTotalValues Q_p { get; set; } = new P1EnergyTotalValues();
        public P1EnergyIn Q_p_in { get; set; } = new P1EnergyIn();
        public P1EnergyOut Q_p_out { get; set; } = new P1EnergyOut();

        public P1PrimaryEnergyBuilding() { }

        /// <summary>
        /// Builds each part through its own copy constructor, so the copy does not share part
        /// objects with pExist.
        /// </summary>
        public P1PrimaryEnergyBuilding(P1PrimaryEnergyBuilding pExist)
        {
            Q_p = new P1EnergyTotalValues(pExist.Q_p);
            Q_p_in = new P1EnergyIn(pExist.Q_p_in);
            Q_p_out = new P1EnergyOut(pExist.Q_p_out);
        }

        /// <summary>
        /// Clone serves the ICloneable interface and returns object, while CloneThis gives the same
        /// copy typed as P1PrimaryEnergyBuilding; both go through the copy constructor.
        /// </summary>
        public System.Object Clone()
        {
            return new P1PrimaryEnergyBuilding(this);
        }

        public P1PrimaryEnergyBuilding CloneThis()
        {
            return new P1PrimaryEnergyBuilding(this);
        }

        /// <summary>
        /// Each part is combined by its own + operator, and by its own * operator below, so how far
        /// the result shares data with the operands depends on those operators.
        /// </summary>
        public static P1PrimaryEnergyBuilding operator +(P1PrimaryEnergyBuilding pObject1, P1PrimaryEnergyBuilding pObject2)
        {
            P1PrimaryEnergyBuilding lReturn = new P1PrimaryEnergyBuilding();
            lReturn.Q_p = pObject1.Q_p + pObject2.Q_p;
            lReturn.Q_p_in = pObject1.Q_p_in + pObject2.Q_p_in;
            lReturn.Q_p_out = pObject1.Q_p_out + pObject2.Q_p_out;
            return lReturn;
        }

        public static P1PrimaryEnergyBuilding operator *(P1PrimaryEnergyBuilding pObject1, float pMult)
        {
            P1PrimaryEnergyBuilding lReturn = new P1PrimaryEnergyBuilding();
            lReturn.Q_p = pObject1.Q_p * pMult;
            lReturn.Q_p_in = pObject1.Q_p_in * pMult;
            lReturn.Q_p_out = pObject1.Q_p_out * pMult;
            return lReturn;
        }

        public void MultiplyWithFactor(float pFactor)
        {
            Q_p.MultiplyWithFactor(pFactor);
            Q_p_in.MultiplyWithFactor(pFactor);
            Q_p_out.MultiplyWithFactor(pFactor);
        }

        public void AddUp()
        {
            Q_p.AddUp();
            Q_p_in.AddUp();
            Q_p_out.AddUp();
        }

        public void Reset()
        {
            Q_p.Reset();
            Q_p_in.Reset();
            Q_p_out.Reset();
        }
    }
}
