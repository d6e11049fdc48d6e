using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Base class of the units of Part 7 (cold generation unit, AC system unit): the geometry of the
    /// supplied area, the operating data collected for a calculation and the link to the building
    /// that owns the unit.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7Unit : P0ComponentHVAC, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7Unit(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P7Unit CloneThis()
        {
            return new P7Unit(this);
        }

        private int m_SerVersionP7Unit = 10702;

        /// <summary>geometry of the area supplied by the unit</summary>
        protected P0Geometry m_Geometry = new P0Geometry();

        /// <summary>
        /// Operating data are collected again for every calculation and are not saved. After a load
        /// the deserialization constructor gives a new, empty object.
        /// </summary>
        [NonSerialized]
        protected P7OperatingData m_OperatingData = new P7OperatingData();

        /// <summary>
        /// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
        /// </summary>
        public P7Unit(P7Unit pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            if (pExistingObject.m_Geometry != null)
                m_Geometry = new P0Geometry(pExistingObject.m_Geometry);
        }

        public P7Unit()
        {
        }

        ~P7Unit()
        {
        }

        /// <summary>
        /// The building owns the unit; the children of a unit are bound to the same building.
        /// </summary>
        public void SetBuildOwnerTo(DIN18599Building pBuilding)
        {
            Building = pBuilding;
        }

        /// <summary>the building the unit belongs to</summary>
        protected internal DIN18599Building theBuildOwner
        {
            get { return Building; }
        }

        /// <summary>
        /// Clears the operating data of the last calculation; inputs stay.
        /// </summary>
        public void Reset()
        {
            m_OperatingData.Reset();
        }

        /// <summary>
        /// A unit can be deleted while no other object refers to it.
        /// </summary>
        public bool CanBeDeleted()
        {
            if (iReferenceCount > 0)
                return false;
            return true;
        }

        public P0Geometry Geometry
        {
            get { return m_Geometry; }
            set { m_Geometry = value; }
        }

        public P7OperatingData OperatingData
        {
            get { return m_OperatingData; }
            set { m_OperatingData = value; }
        }

        // construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
        protected P7Unit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7Unit");
            m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));
            m_OperatingData = new P7OperatingData();
        }

        // implementation of the ISerializable interface
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7Unit", m_SerVersionP7Unit);
            base.GetObjectData(info, context);
            info.AddValue("m_Geometry", m_Geometry);
        }
    }
}
