using EvdaNiaSimulationRoom.GModG1;
using EvdaNiaSimulationRoom.FuelSource;
using EvdaNiaSimulationRoom.GModG11.Academic;
using EvdaNiaSimulationRoom.GModG11;
using DIN18599DataModel.GModG11;
using EvdaNiaSimulationRoom.GModG11.HealthCare;
using EvdaNiaSimulationRoom.GModG11.Other;
using EvdaNiaSimulationRoom.GModG11.Industry;
using EvdaNiaSimulationRoom.GModG11.Restaurant;
using EvdaNiaSimulationRoom.GModG12;
using EvdaNiaSimulationRoom.GModG16;
using EvdaNiaSimulationRoom.GModG2;
using EvdaNiaSimulationRoom.GModG25;
using DIN18599DataModel.GModG22;
using EvdaNiaSimulationRoom.GModG22;
using EvdaNiaSimulationRoom.GModG20;
using DIN18599DataModel.GModG20;
using EvdaNiaSimulationRoom.GModG26;
using EvdaNiaSimulationRoom.GModG17;
using EvdaNiaSimulationRoom.GModG14;
using EvdaNiaSimulationRoom.GModG21;
using DIN18599DataModel.GModG17;
using System.Reflection.Emit;

namespace VelsaNex.GModG26
{
    [System.Runtime.InteropServices.ComVisible(false)]      
    class ReferencePVSystemCalculator
    {
        /// <summary>
        /// These fields and zone are never assigned in this class, so they stay null unless a
        /// derived class sets them.
        /// </summary>
        private DIN18599DataModel.P0GeneralModel.DIN18599Building building, originalBuilding;
        private DIN18599DataModel.P0GeneralModel.P0Zone zone;
        internal BeldeRen.AdditionalInterfaces additionalInterfaces;
        internal BeldeRen.CalculatorsInterfaces calculatorsInterfaces = new BeldeRen.CalculatorsInterfaces();

        /// <summary>
        /// The field initializer's instance is always replaced here, so calculatorsInterfaces holds
        /// whatever the caller passes, including null.
        /// </summary>
        public ReferencePVSystemCalculator(BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces, BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            calculatorsInterfaces = pCalculatorsInterfaces;
            additionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Overridable hook for setting up the reference photovoltaic system of pBuild, with
        /// pOriginalBuilding given alongside it. This base version changes nothing, so a derived
        /// class must override it for any effect.
        /// </summary>
        internal virtual void SetReferencePVSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding)
        {
            
        }
    }
}
