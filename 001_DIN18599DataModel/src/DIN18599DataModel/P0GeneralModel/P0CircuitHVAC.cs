using System;
using System.Runtime.Serialization;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using DIN18599DataModel.P0GeneralModel.Results;
namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// Summary description for P0CircuitHVAC.
    /// </summary>
    /// <remarks>
    /// <para>
    /// object of this class correspond exactly with one HVAC circuit within a building
    /// </para>
    /// </remarks>
    [Serializable]
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P0CircuitHVAC : P0ComponentHVAC, ISerializable, ICloneable
    {
        #region deep cloning and dispose
        /// <summary>
        /// deep cloning - leaf element
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            // Returns the circuit type, so the circuit type and the expenditure results object
            // come along when cloning through a base reference.
            return new P0CircuitHVAC(this);
        }
        #endregion
        #region local variables
        /// <summary>
        /// our overloaded serialization number
        /// </summary>
        private int m_iSerVersionCircuitHVAC = 40099;
        #endregion
        #region private members
        /// <summary>
        /// the type of a circuit
        /// </summary>
        protected CircuitType m_enCircuitType = CircuitType.NotDefined;
        /// <summary>
        /// all the HVAC expenses of a circuit (not serialized)
        /// </summary>
        [NonSerialized]
        protected P0ResultsExpenditureNumbersHVAC m_ExpenditureNumbers = new P0ResultsExpenditureNumbersHVAC();
        #endregion
        #region init
        /// <summary>
        /// empty initializing constructor for comVisibility
        /// </summary>
        public P0CircuitHVAC()
        {
            // nothing to do here
        }
        /// <summary>
        /// copy constructor
        /// </summary>
        public P0CircuitHVAC(P0CircuitHVAC pSource)
            : base(pSource)
        {
            // The expenditure numbers are not copied; the clone starts with its own new, empty
            // results object.
            this.m_enCircuitType = pSource.m_enCircuitType;
        }
        #endregion
        #region cloning
        /// <summary>
        /// cloning function (inherited from IClonable, needed for COM visibility)
        /// </summary>
        public object Clone()
        {
            return this.CloneThis();
        }
        /// <summary>
        /// deep cloning - non virtual version
        /// </summary>
        public P0CircuitHVAC CloneThis()
        {
            return new P0CircuitHVAC(this);
        }
        #endregion
        #region public properties
        /// <summary>
        /// get the exact circuit type
        /// </summary>
        public short enumCircuitType
        {
            get
            {
                // A short view of the enum for COM clients; setting a value outside CircuitType is
                // not rejected.
                return (short)this.m_enCircuitType;
            }
            set
            {
                this.m_enCircuitType = (CircuitType)value;
            }
        }
        /// <summary>
        /// get the exact circuit type
        /// </summary>
        public DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType enCircuitType
        {
            get
            {
                return this.m_enCircuitType;
            }
            set
            {
                this.m_enCircuitType = value;
            }
        }
        /// <summary>
        /// collect all expenditure numbers for an HVAC circuit
        /// </summary>
        public P0ResultsExpenditureNumbersHVAC ExpenditureNumbers
        {
            get
            {
                // Not serialized; after loading, this stays null, because field initializers do
                // not run when the deserializing constructor is used.
                return this.m_ExpenditureNumbers;
            }
            set
            {
                this.m_ExpenditureNumbers = value;
            }
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserializing constructor - need to be present to be compatible with ISerializable
        /// </summary>
        protected P0CircuitHVAC(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // The base constructor runs first, so m_sType has already been filled from older files
            // before it is used here.
            int aSerVersion = info.GetInt32("m_SerVersionP0CircuitHVAC");
            if (aSerVersion < 40099)
            {
                // Older files keep the circuit type only as the generic component type stored by
                // P0ComponentHVAC, so that value is carried over.
                this.m_enCircuitType = (CircuitType)this.m_sType;
            }
            else
            {
                this.m_enCircuitType = (CircuitType)info.GetValue("m_enumCircuitType", typeof(CircuitType));
            }
        }

        /// <summary>
        /// need to be present to be compatible with ISerializable
        /// </summary>
        [System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Written with the same key prefix scheme as the base classes, so each level can read
            // its own version.
            info.AddValue("m_SerVersionP0CircuitHVAC", this.m_iSerVersionCircuitHVAC);
            //
            base.GetObjectData(info, context);
            //
            info.AddValue("m_enumCircuitType", this.m_enCircuitType);
        }
        #endregion
    }
}
