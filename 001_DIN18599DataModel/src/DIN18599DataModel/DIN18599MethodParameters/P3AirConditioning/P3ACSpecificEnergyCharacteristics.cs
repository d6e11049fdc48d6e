/*
 * Holds seven short values, three grouped under heating and four under cooling, which
 * P3ACDefaultConfiguration keeps once for the year and once for each month. Clone and CloneThis
 * return a field-by-field copy made through the copy constructor; because every field is a value
 * type, the copy shares nothing with its source. Binary serialization writes a version stamp and
 * the seven values, and the protected constructor reads the seven values back under the same key
 * names.
 */
using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning
{
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P3ACSpecificEnergyCharacteristics : ISerializable, ICloneable
    {
        #region Clone Functions
        public object Clone()
        {
            return CloneThis();
        }
        public P3ACSpecificEnergyCharacteristics CloneThis()
        {
            return new P3ACSpecificEnergyCharacteristics(this);
        }
        #endregion

        /// <summary>
        /// Written by GetObjectData but never read back: the deserialization constructor sets it to
        /// 10702 again, so every round trip writes 10702.
        /// </summary>
        int m_SerVersionP3ACSpecificEnergyCharacteristics = 10702;

        #region Heating Attributes
        /// <summary>
        /// All seven values default to 0, and they are copied and serialized as Int16 with no range
        /// checks.
        /// </summary>
        private short m_sq_H_18C_12h;//255)
        /// <summary>
        /// 
        /// sq_H_18C_12h
        /// </summary>
        public short sq_H_18C_12h
        {
            get { return m_sq_H_18C_12h; }
            set { m_sq_H_18C_12h = value; }
        }

        private short m_sg_H_u;//256)
        /// <summary>
        /// 
        /// sg_H_u
        /// </summary>
        public short sg_H_u
        {
            get { return m_sg_H_u; }
            set { m_sg_H_u = value; }
        }

        private short m_sg_H_o;//257)
        /// <summary>
        /// 
        /// sg_H_o
        /// </summary>
        public short sg_H_o
        {
            get { return m_sg_H_o; }
            set { m_sg_H_o = value; }
        }
        #endregion
        #region Cooling Attributes

        private short m_sq_St_18C_12h;//260)
        /// <summary>
        /// sq_St_18C_12h
        /// </summary>
        public short sq_St_18C_12h
        {
            get { return m_sq_St_18C_12h; }
            set { m_sq_St_18C_12h = value; }
        }

        private short m_sq_C_18C_12h;//261)
        /// <summary>
        /// sq_C_18C_12h
        /// </summary>
        public short sq_C_18C_12h
        {
            get { return m_sq_C_18C_12h; }
            set { m_sq_C_18C_12h = value; }
        }

        private short m_sg_C_u;//262)
        /// <summary>
        /// sg_C_u
        /// </summary>
        public short sg_C_u
        {
            get { return m_sg_C_u; }
            set { m_sg_C_u = value; }
        }

        private short m_sg_C_o;//263)
        /// <summary>
        /// sg_C_o
        /// </summary>
        public short sg_C_o
        {
            get { return m_sg_C_o; }
            set { m_sg_C_o = value; }
        }
        #endregion
        #region constructors
        /// <summary>
        /// A null source makes it return at once and leaves every value at 0, so null monthly
        /// entries copied by P3ACDefaultConfiguration become all-zero objects.
        /// </summary>
        public P3ACSpecificEnergyCharacteristics(P3ACSpecificEnergyCharacteristics pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            this.m_sq_H_18C_12h = pExistingObject.m_sq_H_18C_12h;
            this.m_sg_H_u = pExistingObject.m_sg_H_u;
            this.m_sg_H_o = pExistingObject.m_sg_H_o;
            this.m_sq_St_18C_12h = pExistingObject.m_sq_St_18C_12h;
            this.m_sq_C_18C_12h = pExistingObject.m_sq_C_18C_12h;
            this.m_sg_C_u = pExistingObject.m_sg_C_u;
            this.m_sg_C_o = pExistingObject.m_sg_C_o;
        }

        /// <summary>
        /// Leaves all seven values at 0; P3ACDefaultConfiguration uses it for its annual object and
        /// for each of its twelve monthly objects.
        /// </summary>
        public P3ACSpecificEnergyCharacteristics()
        {
        }

        /// <summary>
        /// Deserialization constructor for Binary (De)Serialization. 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="ctxt"></param>
        protected P3ACSpecificEnergyCharacteristics(SerializationInfo info, StreamingContext ctxt)
        {
            // Reads the seven values under the names GetObjectData writes; the stored version
            // entry is not read, since no field here depends on it.
            this.m_sq_H_18C_12h = (short)info.GetInt16("m_sq_H_18C_12h");
            this.m_sg_H_u = (short)info.GetInt16("m_sg_H_u");
            this.m_sg_H_o = (short)info.GetInt16("m_sg_H_o");
            this.m_sq_St_18C_12h = (short)info.GetInt16("m_sq_St_18C_12h");
            this.m_sq_C_18C_12h = (short)info.GetInt16("m_sq_C_18C_12h");
            this.m_sg_C_u = (short)info.GetInt16("m_sg_C_u");
            this.m_sg_C_o = (short)info.GetInt16("m_sg_C_o");
            m_SerVersionP3ACSpecificEnergyCharacteristics = 10702;
        }

        /// <summary>
        /// Serialization function.
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The key names below must match those read in the deserialization constructor,
            // because values are looked up by name, not by position.
            info.AddValue("m_SerVersionP3ACSpecificEnergyCharacteristics", m_SerVersionP3ACSpecificEnergyCharacteristics);
            info.AddValue("m_sq_H_18C_12h", (short)this.m_sq_H_18C_12h);
            info.AddValue("m_sg_H_u", (short)this.m_sg_H_u);
            info.AddValue("m_sg_H_o", (short)this.m_sg_H_o);
            info.AddValue("m_sq_St_18C_12h", (short)this.m_sq_St_18C_12h);
            info.AddValue("m_sq_C_18C_12h", (short)this.m_sq_C_18C_12h);
            info.AddValue("m_sg_C_u", (short)this.m_sg_C_u);
            info.AddValue("m_sg_C_o", (short)this.m_sg_C_o);
        }
        #endregion
    }
}
