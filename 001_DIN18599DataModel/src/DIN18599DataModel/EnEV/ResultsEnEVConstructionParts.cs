/*
 * Holds envelope results in three serializable, COM-visible, cloneable classes.
 * ResultsEnEVWindowWallRatio turns the two areas fA_W and fA_AW into the fraction fA_W / (fA_W +
 * fA_AW). ResultsEnEVHT sums three float terms. Both classes write their result into the inherited
 * fValue only when AddUp is called, so callers must set the inputs first.
 * ResultsEnEVHtBuildingParts groups one instance of each with plain float figures and a
 * ResultsEnEVA instance, and its copy constructor deep-copies the nested objects. In every class,
 * Clone goes through CloneThis to the copy constructor.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
    /// <summary>
    /// The result lives in the base fValue. Reset zeroes it together with both areas, and the
    /// parameterless constructor calls Reset, so a new instance starts at 0.
    /// </summary>
    [Serializable]
    [ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
    [ComVisible(true)] 
    public class ResultsEnEVWindowWallRatio : DIN18599DataModel.P0GeneralModel.P0ResultsBaseClass, ISerializable, System.ICloneable
    {
        public object Clone()
        {
            return this.CloneThis();
        }

        public ResultsEnEVWindowWallRatio CloneThis()
        {
            return new ResultsEnEVWindowWallRatio( this );
        }

        /// <summary>
        /// GetObjectData writes this value first, but the deserializing constructor does not read
        /// it back; it assigns the same literal again.
        /// </summary>
        private int m_SerVersionResultsEnEVWindowWallRatio = 10702;
        private float m_fA_AW;
        private float m_fA_W;

        /// <summary>
        /// Copies both areas after the base copy. A null source returns here and leaves the areas
        /// at 0, although the base constructor has already received the null.
        /// </summary>
        public ResultsEnEVWindowWallRatio(ResultsEnEVWindowWallRatio pExistingObject)
            :
            base(pExistingObject)
        {
            if (pExistingObject == null) return;
            this.m_fA_AW = pExistingObject.m_fA_AW;
            this.m_fA_W = pExistingObject.m_fA_W;
        }
       
        public ResultsEnEVWindowWallRatio() : base()
        {
            this.Reset();
         }

        public float fA_AW
        {
            get { return m_fA_AW; }
            set { m_fA_AW = value; }
        }
        public float fA_W
        {
            get { return m_fA_W; }
            set { m_fA_W = value; }
        }

        /// <summary>
        /// Any fA_W below 0.001, including 0, yields 0. Without this guard, fA_W = 0 with fA_AW = 0
        /// would divide 0 by 0 and store NaN.
        /// </summary>
        public override void AddUp()
        {
            if (m_fA_W < 0.001F)
            {
                fValue = 0F;
                return;
            }

             
             
            // Example: fA_W = 30 and fA_AW = 70 give 30 / 100 = 0.3. When both areas are
            // non-negative, the result stays in 0..1.
            this.fValue = this.m_fA_W / (this.m_fA_W + this.m_fA_AW);
        }

        public override void Reset()
        {
            this.fValue = 0F;
            this.m_fA_AW = 0F;
            this.m_fA_W = 0F;
        }

        /// <summary>
        /// Reads both areas by the keys that GetObjectData writes. A missing key makes GetSingle
        /// throw a SerializationException.
        /// </summary>
        protected ResultsEnEVWindowWallRatio (SerializationInfo info, StreamingContext context)
            :
            base(info, context)
        {
            this.m_fA_AW = info.GetSingle("m_fA_AW");
            this.m_fA_W = info.GetSingle("m_fA_W");
            this.m_SerVersionResultsEnEVWindowWallRatio = 10702;
        }
        
        /// <summary>
        /// Writes the version entry, then the base data, then both areas. These key names must stay
        /// in step with the deserializing constructor.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionResultsEnEVWindowWallRatio", m_SerVersionResultsEnEVWindowWallRatio);
            base.GetObjectData(info, context);
            info.AddValue("m_fA_AW", this.m_fA_AW);
            info.AddValue("m_fA_W", this.m_fA_W);
        }
    }

    /// <summary>
    /// Follows the same pattern as the ratio class, but AddUp is a plain sum with no guard and no
    /// clamp.
    /// </summary>
    [Serializable]
    [ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
    [ComVisible(true)] 
    public class ResultsEnEVHT : DIN18599DataModel.P0GeneralModel.P0ResultsBaseClass, ISerializable, System.ICloneable
    {
        public object Clone()
        {
            return this.CloneThis();
        }

        public ResultsEnEVHT CloneThis()
        {
            return new ResultsEnEVHT(this);
        }

        /// <summary>
        /// Written by GetObjectData but not read back; the deserializing constructor assigns the
        /// same literal.
        /// </summary>
        private int m_SerVersionResultsEnEVHT = 10702;
        private float m_fH_T_D;
        private float m_fF_X_H_T_iu;
        private float m_fF_X_H_T_s;

        /// <summary>
        /// A null source returns after the base call and leaves all three terms at 0.
        /// </summary>
        public ResultsEnEVHT(ResultsEnEVHT pExistingObject)
            :
            base(pExistingObject)
        {
            if (pExistingObject == null) return;
            this.m_fH_T_D = pExistingObject.m_fH_T_D;
            this.m_fF_X_H_T_iu = pExistingObject.m_fF_X_H_T_iu;
            this.m_fF_X_H_T_s = pExistingObject.m_fF_X_H_T_s;
        }

        public ResultsEnEVHT()
        {
            this.Reset();
        }

        public float fH_T_D
        {
            get { return m_fH_T_D; }
            set { m_fH_T_D = value; }
        }
        public float fF_X_H_T_iu
        {
            get { return m_fF_X_H_T_iu; }
            set { m_fF_X_H_T_iu = value; }
        }
        public float fF_X_H_T_s
        {
            get { return m_fF_X_H_T_s; }
            set { m_fF_X_H_T_s = value; }
        }


        public override void AddUp()
        {
            // Example: fH_T_D = 100, fF_X_H_T_iu = 20 and fF_X_H_T_s = 5 give fValue = 125.
            // Negative terms are added as given.
            this.fValue = this.m_fH_T_D + this.m_fF_X_H_T_iu + this.m_fF_X_H_T_s;
        }

        public override void Reset()
        {
            this.fValue = 0F;
            this.m_fH_T_D = 0F;
            this.m_fF_X_H_T_iu = 0F;
            this.m_fF_X_H_T_s = 0F;
        }

        protected ResultsEnEVHT (SerializationInfo info, StreamingContext context)
            :
            base(info, context)
        {
            this.m_fH_T_D = info.GetSingle("m_fH_T_D");
            this.m_fF_X_H_T_iu = info.GetSingle("m_fF_X_H_T_iu");
            this.m_fF_X_H_T_s = info.GetSingle("m_fF_X_H_T_s");
            this.m_SerVersionResultsEnEVHT = 10702;
        }
        
        /// <summary>
        /// Key names must match the three GetSingle calls in the deserializing constructor.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionResultsEnEVHT", m_SerVersionResultsEnEVHT);
            base.GetObjectData(info, context);
            info.AddValue("m_fH_T_D", this.m_fH_T_D);
            info.AddValue("m_fF_X_H_T_iu", this.m_fF_X_H_T_iu);
            info.AddValue("m_fF_X_H_T_s", this.m_fF_X_H_T_s);
        }
    }

    /// <summary>
    /// Has no AddUp of its own. The nested f and H_T compute their results only through their own
    /// AddUp calls.
    /// </summary>
    [Serializable]
    [ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
    [ComVisible(true)] 
    public class ResultsEnEVHtBuildingParts : System.ICloneable  
    {
        public object Clone()
        {
            return this.CloneThis();
        }

        public ResultsEnEVHtBuildingParts CloneThis()
        {
            return new ResultsEnEVHtBuildingParts(this);
        }
        
        private int m_SerVersionResultsEnEVHtBuildingParts = 20018;
        
        private ResultsEnEVWindowWallRatio m_f;
        private float m_fH_T_specific_max;
        private float m_fH_T_specific_exist;
        private ResultsEnEVHT m_H_T;
        private float m_fV_e;
        private float m_fA_Ve;
        /// <summary>
        /// Set here and again in each constructor. It is the only nested object that is non-null
        /// after the copy constructor returns early for a null source.
        /// </summary>
        private ResultsEnEVA  m_A = new ResultsEnEVA();
        private float m_fA_NGF;

        /// <summary>
        /// Deep copy: each nested object is rebuilt through its own copy constructor, so later
        /// changes to the source's f, H_T or A do not reach this copy. A null source returns before
        /// any assignment, which leaves f and H_T null.
        /// </summary>
        public ResultsEnEVHtBuildingParts(ResultsEnEVHtBuildingParts pExistingObject)
            
        {
            if (pExistingObject == null) return;
            this.m_f   = new ResultsEnEVWindowWallRatio (pExistingObject.m_f);
            this.m_fH_T_specific_max   = pExistingObject.m_fH_T_specific_max;
            this.m_fH_T_specific_exist = pExistingObject.m_fH_T_specific_exist;
            this.m_H_T                 = new ResultsEnEVHT (pExistingObject.m_H_T);
            this.m_fV_e                = pExistingObject.m_fV_e;
            this.m_fA_Ve               = pExistingObject.m_fA_Ve;
            this.m_A = new ResultsEnEVA(pExistingObject.m_A); ;
            this.m_fA_NGF = pExistingObject.m_fA_NGF;
        }
        
        /// <summary>
        /// m_fA_NGF is not assigned here and keeps its default of 0.
        /// </summary>
        public ResultsEnEVHtBuildingParts() 
        {
             this.m_f                 = new ResultsEnEVWindowWallRatio();
			 this.m_fH_T_specific_max   = 0F;
             this.m_fH_T_specific_exist = 0F;
             this.m_H_T               = new ResultsEnEVHT();
             this.m_fV_e              = 0F;
             this.m_fA_Ve             = 0F;
             this.m_A = new ResultsEnEVA();


        }
        public ResultsEnEVWindowWallRatio f
        {
            get { return m_f; }
            set { m_f = value; }
        }
        public float fH_T_specific_max
        {
            get { return m_fH_T_specific_max; }
            set { m_fH_T_specific_max = value; }
        }
        public float fH_T_specific_exist
        {
            get { return m_fH_T_specific_exist; }
            set { m_fH_T_specific_exist = value; }
        }
        public ResultsEnEVHT H_T
        {
            get { return m_H_T; }
            set { m_H_T = value; }
        }
        public float fV_e
        {
            get { return m_fV_e; }
            set { m_fV_e = value; }
        }
        public float fA_Ve
        {
            get { return m_fA_Ve; }
            set { m_fA_Ve = value; }
        }
        public float fA_NGF
        {
            get { return m_fA_NGF; }
            set { m_fA_NGF = value; }
        }
        public ResultsEnEVA A
        {
            get { return m_A; }
            set { m_A = value; }
        }
        /// <summary>
        /// GetValue restores the nested objects through their own deserializing constructors. The
        /// casts throw if the stored entries have other types.
        /// </summary>
        protected ResultsEnEVHtBuildingParts (SerializationInfo info, StreamingContext context)
            
        {
            this.m_f  = (ResultsEnEVWindowWallRatio) info.GetValue("m_f", typeof(ResultsEnEVWindowWallRatio));
            this.m_fH_T_specific_max = info.GetSingle("m_fH_T_specific_max");
            this.m_fH_T_specific_exist = info.GetSingle("m_fH_T_specific_exist");
            this.m_H_T = (ResultsEnEVHT) info.GetValue("m_H_T", typeof(ResultsEnEVHT));
            this.m_fV_e = info.GetSingle("m_fV_e");
            this.m_fA_Ve = info.GetSingle("m_fA_Ve");
            this.m_A = (ResultsEnEVA)info.GetValue("m_A", typeof(ResultsEnEVA));
            this.m_fA_NGF = info.GetSingle("m_fA_NGF");



            this.m_SerVersionResultsEnEVHtBuildingParts = 20018;
        }
        
        /// <summary>
        /// Key names must match those read in the deserializing constructor.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionResultsEnEVHtBuildingParts", m_SerVersionResultsEnEVHtBuildingParts);
            info.AddValue("m_f", this.m_f);
            info.AddValue("m_fH_T_specific_max", this.m_fH_T_specific_max);
            info.AddValue("m_fH_T_specific_exist", this.m_fH_T_specific_exist);
            info.AddValue("m_H_T", this.m_H_T);
            info.AddValue("m_fV_e", this.m_fV_e);
            info.AddValue("m_fA_Ve", this.m_fA_Ve);
            info.AddValue("m_A", this.m_A);
            info.AddValue("m_fA_NGF", this.m_fA_NGF);
        }

    }
}
