using System;
using System.Runtime.Serialization;
namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// conditioning (holds no data yet)
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [Serializable]
    public class P0Conditioning : ISerializable
    {
        #region initializing constructor
        /// <summary>
        /// default initializing constructor
        /// </summary>
        public P0Conditioning()
        {
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserializing constructor - need to be present to be compatible with ISerializable
        /// </summary>
        protected P0Conditioning(SerializationInfo info, StreamingContext ctxt)
        {

        }

        /// <summary>
        /// need to be present to be compatible with ISerializable
        /// </summary>
        [System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
        }
        #endregion
    }
}
