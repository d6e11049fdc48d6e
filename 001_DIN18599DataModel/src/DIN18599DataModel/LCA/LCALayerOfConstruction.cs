/*
 * Stores one construction layer as seven plain fields with pass-through properties and a copy
 * constructor. The copy constructor takes every field from the source, so a copy is independent
 * for all value fields. The strings are shared, but they are immutable. A layer refers to its
 * materials only by ID string, so resolving the ID happens outside this class.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// One layer of a construction for the LCA: thickness [m], material and technical
    /// lifetime [a]. A compartmented layer (e.g. insulation between rafters) holds a second
    /// material with the share FractionOfMaterial2 (0..1) of the layer volume.
    /// </summary>
    [Serializable()]            // for remoting and file serialization
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class LCALayerOfConstruction
    {
        /// <summary>
        /// The defaults are empty IDs, zero thickness, fraction and lifetime, and a layer that is
        /// not compartmented.
        /// </summary>
        private string m_strName = "";
        private float m_Thickness = 0.0f;
        private string m_IDOfMaterial = "";
        private bool m_IsCompartmentedlayer = false;
        private string m_IDOfMaterial2 = "";
        private float m_FractionOfMaterial2 = 0.0f;
        private int m_TechnicalLifeTime = 0;

        public LCALayerOfConstruction()
        {
        }

        /// <summary>
        /// A null source returns early and leaves the defaults. A field added to the class must
        /// also be copied here, or clones will silently lose it.
        /// </summary>
        public LCALayerOfConstruction(LCALayerOfConstruction pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            this.m_strName = pExistingObject.m_strName;
            this.m_Thickness = pExistingObject.m_Thickness;
            this.m_IDOfMaterial = pExistingObject.m_IDOfMaterial;
            // The second material and its fraction are copied regardless of the flag, so a copy
            // keeps them even when IsCompartmentedlayer is false.
            this.m_IsCompartmentedlayer = pExistingObject.m_IsCompartmentedlayer;
            this.m_IDOfMaterial2 = pExistingObject.m_IDOfMaterial2;
            this.m_FractionOfMaterial2 = pExistingObject.m_FractionOfMaterial2;
            this.m_TechnicalLifeTime = pExistingObject.m_TechnicalLifeTime;
        }

        public string strName
        {
            get { return m_strName; }
            set { m_strName = value; }
        }
        public float Thickness
        {
            get { return m_Thickness; }
            set { m_Thickness = value; }
        }
        public string IDOfMaterial
        {
            get { return m_IDOfMaterial; }
            set { m_IDOfMaterial = value; }
        }
        public bool IsCompartmentedlayer
        {
            get { return m_IsCompartmentedlayer; }
            set { m_IsCompartmentedlayer = value; }
        }
        public string IDOfMaterial2
        {
            get { return m_IDOfMaterial2; }
            set { m_IDOfMaterial2 = value; }
        }
        /// <summary>
        /// Stored as given. Nothing here limits it to 0..1 or ties it to IsCompartmentedlayer.
        /// </summary>
        public float FractionOfMaterial2
        {
            get { return m_FractionOfMaterial2; }
            set { m_FractionOfMaterial2 = value; }
        }
        public int TechnicalLifeTime
        {
            get { return m_TechnicalLifeTime; }
            set { m_TechnicalLifeTime = value; }
        }
    }
}
