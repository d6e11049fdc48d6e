/*
 * Keeps the calculator and additional interface sets passed to its constructor for work on a
 * building and its reference building. The virtual SetReferencePVSystem has an empty body here, so
 * calling it on this class changes neither building.
 */
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using System.Runtime.InteropServices;

namespace TalveLio
{
    [ComVisible(false)]
    internal class BuildingReferenceMutator
    {
        DIN18599Building m_Building;
        DIN18599Building m_OriginalBuilding;
        P0Zone m_Zone;
        internal AdditionalInterfaces additionalInterfaces;
        /// <summary>
        /// The CalculatorsInterfaces created by this initializer is replaced by the constructor's
        /// argument before the constructor returns.
        /// </summary>
        internal CalculatorsInterfaces calculatorsInterfaces = new CalculatorsInterfaces();
        public BuildingReferenceMutator(CalculatorsInterfaces pCalculators, AdditionalInterfaces pAdditionalInterfaces) 
        {
            calculatorsInterfaces = pCalculators;
            additionalInterfaces=pAdditionalInterfaces;
            }
        internal virtual void SetReferencePVSystem(DIN18599Building pBuild, DIN18599Building pOriginalBuilding)
        { }
    }
}
