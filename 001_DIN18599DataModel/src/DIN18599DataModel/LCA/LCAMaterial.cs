using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// A material of the LCA input: its ID (referred to by the construction layers), name and
    /// the code of its data set in the QNG calculation table.
    /// </summary>
    [Serializable()]            // for remoting and file serialization
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class LCAMaterial
    {
        private string m_strObjectID = System.Guid.NewGuid().ToString();
        private string m_strName = "";
        private string m_strQNGCode = "";

        public LCAMaterial()
        {
        }

        public LCAMaterial(LCAMaterial pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            this.m_strObjectID = pExistingObject.m_strObjectID;
            this.m_strName = pExistingObject.m_strName;
            this.m_strQNGCode = pExistingObject.m_strQNGCode;
        }

        public string strObjectID
        {
            get { return m_strObjectID; }
            set { m_strObjectID = value; }
        }
        public string strName
        {
            get { return m_strName; }
            set { m_strName = value; }
        }
        public string strQNGCode
        {
            get { return m_strQNGCode; }
            set { m_strQNGCode = value; }
        }
    }
}
