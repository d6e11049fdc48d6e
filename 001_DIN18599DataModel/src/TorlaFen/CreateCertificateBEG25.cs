using System;
using System.Runtime.InteropServices;

namespace TorlaFen
{
    /// <summary>
    /// Creates and writes the application data of a building for the KFN and BEG programmes.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
    public class CreateCertificateBEG25
    {
        #region --- locale variables ---
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
        #endregion //locale variables

        #region --- Construction and Destruction ---

        /// <summary>
        /// standard constructor, automatically used by COM
        /// </summary>
        public CreateCertificateBEG25()
        { }
        #endregion //Construction and Destruction

        #region --- public methods ---
        /// <summary>
        /// Creates a certificate data object for Bewilligungsbescheid itself.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        public KfWMarch2025KFN.kfn CreateCertificateDataObjectFromBuildingKFN(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            try
            {
                if (pBuilding == null)
                {
                    return null;
                }
                this.theAdditionalInterfaces = pBuilding.AdditionalInterfaces;
                // The same rule applies as for BEG: a total final energy below 0.1 means no usable
                // calculation, and null is returned.
                if (pBuilding.FinalEnergyHi.TotalFinalEnergy.Q_f_in.fValue < 0.1f)
                {
                    return null;
                }
                KfWMarch2025KFN.kfn pBzA = new KfWMarch2025KFN.kfn();

                // The KFN object is filled through TranferBuildingDataBEG25KFN. It is returned
                // only if no exception occurs; a failed filling gives null.
                if (!TorlaFen.Utilities.TranferBuildingDataBEG25KFN.InitDatenObject(ref pBzA,
                    pBuilding))
                {
                    return null;
                }

                return pBzA;
            }
            catch (Exception e)
            {
                // A failure is raised with error code 42 and the key general_error_0001, and then
                // null is returned. pBuilding cannot be null here, since that case returned before
                // the try body went further.
                this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pBuilding.strObjectID, pBuilding.strName,
                    42, "general_error_0001",
                    e.ToString() + " " + e.StackTrace, false);
                return null;
            }
        }
        /// <summary>
        /// This is the BEG counterpart of the KFN method. It uses the same null check and 0.1
        /// final-energy threshold, and it reports errors the same way. Only the target type and the
        /// filling helper differ.
        /// </summary>
        public KfWMarch2025BEG.beg CreateCertificateDataObjectFromBuildingBEG(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            try
            {
                if (pBuilding == null)
                {
                    return null;
                }
                this.theAdditionalInterfaces = pBuilding.AdditionalInterfaces;
                // A total final energy below 0.1 returns null before any object is created.
                if (pBuilding.FinalEnergyHi.TotalFinalEnergy.Q_f_in.fValue < 0.1f)
                {
                    return null;
                }
                KfWMarch2025BEG.beg pBzA = new KfWMarch2025BEG.beg();

                if (!TorlaFen.Utilities.TranferBuildingDataBEG25BEG.InitDatenObject(ref pBzA,
                    pBuilding))
                {
                    return null;
                }

                return pBzA;
            }
            catch (Exception e)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pBuilding.strObjectID, pBuilding.strName,
                    42, "general_error_0001",
                    e.ToString() + " " + e.StackTrace, false);
                return null;
            }
        }

        private string mDetailErrors = "";
        public string GetDetailErrors()
        {
            return this.mDetailErrors;
        }

        /// <summary>
        /// Writes current certificate data xml file.
        /// </summary>
        /// <param name="pDataObject">pDataObject is on IN !!!!!</param>
        /// <returns>true if success</returns>
        public bool WriteCertificateKFNXML(KfWMarch2025KFN.kfn pDataObject, string pFilename)
        {
            // The helper's result is passed through unchanged. No schema check happens in this
            // class.
            bool isOK = TorlaFen.Utilities.Utilities.WriteXmlFile(pFilename, pDataObject);
            return isOK;
        }
        /// <summary>
        /// This writes the BEG object, not a KFN one. Success is whatever WriteXmlFile reports.
        /// </summary>
        public bool WriteCertificateKFNBEG(KfWMarch2025BEG.beg pDataObject, string pFilename)
        {
            bool isOK = TorlaFen.Utilities.Utilities.WriteXmlFile(pFilename, pDataObject);
            return isOK;
        }
        #endregion // of public methods
    } // of class
} // of namespace
