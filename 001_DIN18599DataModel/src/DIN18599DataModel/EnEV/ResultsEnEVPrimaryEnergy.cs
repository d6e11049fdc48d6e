/*
 * Sums annual primary energy by use category into the inherited fValue, net of produced energy and
 * a separate deduction. Callers set the category values, may call RemoveValuesBelowZero, and then
 * call AddUp. Reset, which the parameterless constructor also calls, zeroes every figure including
 * fValue and the deduction.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV
{
    /// <summary>
    /// This class accumulates the annual primary energy needs based on each energy source used.
    /// </summary>
    [Serializable]
    [ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
    [ComVisible(true)] 
    public class ResultsEnEVPrimaryEnergy :
        P0ResultsBaseClass,
        System.ICloneable
    {
        private float m_fHeating;
        private float m_fDHW;
        private float m_fLighting;
        private float m_fVentilation;
        private float m_fCooling;
        private float m_fAux;
        private float m_fProd;

        /// <summary>
        /// A public field rather than a property. AddUp subtracts it next to fProd, Reset zeroes
        /// it, and the copy constructor carries it over.
        /// </summary>
        public float fDeductionPVFromAdditionalCalculationOfGEG;

        public ResultsEnEVPrimaryEnergy()
            : base ()
        {
            this.Reset();
        }

        public object Clone()
        {
            return this.CloneThis();
        }

        public ResultsEnEVPrimaryEnergy CloneThis()
        {
            return new ResultsEnEVPrimaryEnergy(this);
        }

        /// <summary>
        /// No null check here: a null source throws when its fields are read.
        /// </summary>
        public ResultsEnEVPrimaryEnergy(ResultsEnEVPrimaryEnergy pExistingObject)
            :
            base(pExistingObject)
        {
            this.m_fHeating     = pExistingObject.m_fHeating;
            this.m_fDHW         = pExistingObject.m_fDHW;
            this.m_fLighting    = pExistingObject.m_fLighting;
            this.m_fVentilation = pExistingObject.m_fVentilation;
            this.m_fCooling     = pExistingObject.m_fCooling;
            this.m_fAux         = pExistingObject.m_fAux;
            this.m_fProd        = pExistingObject.m_fProd;
            this.fDeductionPVFromAdditionalCalculationOfGEG = pExistingObject.fDeductionPVFromAdditionalCalculationOfGEG;
        }

        public override void Reset()
        {
            this.fValue         = 0F;
            this.m_fHeating     = 0F;
            this.m_fDHW         = 0F;
            this.m_fLighting    = 0F;
            this.m_fVentilation = 0F;
            this.m_fCooling     = 0F;
            this.m_fAux         = 0F;
            this.m_fProd        = 0F;
            this.fDeductionPVFromAdditionalCalculationOfGEG = 0F;
    }
        /// <summary>
        /// Example: heating 50, DHW 10, lighting 0, ventilation 5, cooling 0, aux 3, prod 20 and
        /// deduction 5 give 68 - 25 = 43.
        /// </summary>
        public override void AddUp()
        {
            this.fValue =   this.m_fHeating + this.m_fDHW + this.m_fLighting +
                            this.m_fVentilation + this.m_fCooling +
                            this.m_fAux - this.m_fProd - this.fDeductionPVFromAdditionalCalculationOfGEG;
            // Any result below 0.0001 is stored as 0, including negatives where production and
            // deduction exceed demand. With prod 80 in the example above, the raw -37 becomes 0.
            if (this.fValue < 0.0001F)
                this.fValue = 0F;
        }
        /// <summary>
        /// Clamps only the six demand categories and leaves fProd, the deduction and fValue as they
        /// are. Call it before AddUp for it to affect the total.
        /// </summary>
        public void RemoveValuesBelowZero()
        {
            if (this.m_fHeating < 0F) this.m_fHeating = 0F;
            if (this.m_fDHW < 0F) this.m_fDHW = 0F;
            if (this.m_fLighting < 0F) this.m_fLighting = 0F;
            if (this.m_fVentilation < 0F) this.m_fVentilation = 0F;
            if (this.m_fCooling < 0F) this.m_fCooling = 0F;
            if (this.m_fAux < 0F) this.m_fAux = 0F;
        }
        
        public float fHeating
        {
            get { return this.m_fHeating; }
            set { this.m_fHeating = value; }
        }
        public float fDHW
        {
            get { return this.m_fDHW; }
            set { this.m_fDHW = value; }
        }
        public float fLighting
        {
            get { return this.m_fLighting; }
            set { this.m_fLighting = value; }
        }
        public float fVentilation
        {
            get { return this.m_fVentilation; }
            set { this.m_fVentilation = value; }
        }
        public float fCooling
        {
            get { return this.m_fCooling; }
            set { this.m_fCooling = value; }
        }
        public float fAux
        {
            get { return this.m_fAux; }
            set { this.m_fAux = value; }
        }
        public float fProd
        {
            get { return this.m_fProd; }
            set { this.m_fProd = value; }
        }
     }
}
