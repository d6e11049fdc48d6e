/*
 * Keeps the calculator and extra interface objects given by its creator, plus building,
 * original-building and zone references, and offers an overridable entry point that takes a
 * building with its original counterpart.
 */
using System.Reflection.Emit;

namespace VelsaNex.GModG26
{
    [System.Runtime.InteropServices.ComVisible(false)]      
    class ReferencePVSystemCalculator
    {
        private DIN18599DataModel.P0GeneralModel.DIN18599Building building, originalBuilding;
        private DIN18599DataModel.P0GeneralModel.P0Zone zone;
        internal BeldeRen.AdditionalInterfaces additionalInterfaces;
        /// <summary>
        /// The only constructor overwrites this default instance, so afterwards the field holds
        /// exactly what the caller passed, even null.
        /// </summary>
        internal BeldeRen.CalculatorsInterfaces calculatorsInterfaces = new BeldeRen.CalculatorsInterfaces();

        public ReferencePVSystemCalculator(BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces, BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            calculatorsInterfaces = pCalculatorsInterfaces;
            additionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// The base body is empty, so any effect of this call comes from an override.
        /// </summary>
        internal virtual void SetReferencePVSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding)
        {
            
        }
    }
}
