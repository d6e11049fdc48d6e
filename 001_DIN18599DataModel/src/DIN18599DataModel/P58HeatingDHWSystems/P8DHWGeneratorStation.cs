/*
 * Holds the settings of a domestic hot water station generator: a temperature difference, its
 * design value, and whether the backup heating is electric. The three values are plain properties;
 * the copy constructor copies them, and they are written to and read from the serialization stream
 * by name, next to a version number for this class. Unlike the component classes beside it, it
 * derives from P58Generator and keeps no links to other objects, so no reference counts are
 * involved.
 */
namespace DIN18599DataModel.P58HeatingDHWSystems
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;
    using static DIN18599DataModel.DIN18599Enumerations.P58Enums;

    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable]
    public class P8DHWGeneratorStation : P58Generator, ISerializable, ICloneable
    {
        // Note: if additional Properties (variables) are added, then this is a new version and m_iSerVersion
        //         defined at that section has to get an incremented entry !!

        #region private class variables

        //  serialization and versioning
        private int m_iSerVersion = 40046;

        private float m_fDeltaThetaDiff;
        /// <summary>
        /// Starts at -1 instead of 0, and keeps that value until it is set, copied or loaded.
        /// </summary>
        private float m_fDeltaThetaDiff_design = -1f;
        private bool m_bBackupHeatingElectric;

        #endregion

        #region public properties

        public float fDeltaThetaDiff
        {
            set
            {
                m_fDeltaThetaDiff = (float)value;
            }
            get
            {
                return m_fDeltaThetaDiff;
            }
        }

        public float fDeltaThetaDiff_design
        {
            set
            {
                m_fDeltaThetaDiff_design = value;
            }
            get
            {
                return m_fDeltaThetaDiff_design;
            }
        }

        public bool bBackupHeatingElectric
        {
            set
            {
                m_bBackupHeatingElectric = value;
            }
            get
            {
                return (m_bBackupHeatingElectric);
            }
        }

        #endregion

        #region C'tors

        public override P0GeneralModel.P0BaseClass CloneLeaf()
        {
            return (new P8DHWGeneratorStation(this));
        }

        public object Clone()
        {
            return (CloneThis());
        }

        public P8DHWGeneratorStation CloneThis()
        {
            return (new P8DHWGeneratorStation(this));
        }

        public P8DHWGeneratorStation(P8DHWGeneratorStation pExistingObject)
            : base((P58Generator)pExistingObject)
        {
            // A null source leaves the field initializers in place, so fDeltaThetaDiff_design
            // stays -1 and the other two fields stay at their defaults.
            if (pExistingObject == null)
                return;

            m_fDeltaThetaDiff = pExistingObject.m_fDeltaThetaDiff;
            m_fDeltaThetaDiff_design = pExistingObject.m_fDeltaThetaDiff_design;
            m_bBackupHeatingElectric = pExistingObject.m_bBackupHeatingElectric;
        }

        public P8DHWGeneratorStation()
            : base()
        {
        }

        ~P8DHWGeneratorStation()
        {
        }

        //constructor       for use with 18599 database implementation (native dlls)
        internal P8DHWGeneratorStation(string strKey, string strObjectID)
            : base()
        {
            // strKey becomes the object ID, and the strObjectID argument becomes the display name.
            m_strObjectID = strKey;
            m_strName = strObjectID;
            // Unlike the other generators, this constructor takes no building and sets no m_AmbientTemperature.
            enGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWStation;
        }

        #endregion C'tors

        #region Serialization

        /// <summary> For Serialization only
        /// Don't forget to modify the Get. on next modification it will break again.</summary>
        protected P8DHWGeneratorStation(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // GetInt32 requires the version entry to be present, but no field depends on its
            // value. All three settings must be in the stream.
            int iSerVersion = info.GetInt32("m_SerVersionP8DHWGeneratorStation");
            m_fDeltaThetaDiff = info.GetSingle("m_fDeltaThetaDiff");
            m_fDeltaThetaDiff_design = info.GetSingle("m_fDeltaThetaDiff_design");
            m_bBackupHeatingElectric = info.GetBoolean("m_bBackupHeatingElectric");
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Written ahead of the base data. The constructor reads every entry by name, so the
            // order of entries is free.
            info.AddValue("m_SerVersionP8DHWGeneratorStation", m_iSerVersion);

            base.GetObjectData(info, context);

            info.AddValue("m_fDeltaThetaDiff", m_fDeltaThetaDiff);
            info.AddValue("m_fDeltaThetaDiff_design", m_fDeltaThetaDiff_design);
            info.AddValue("m_bBackupHeatingElectric", m_bBackupHeatingElectric);
        }

        #endregion Serialization
    }
}
