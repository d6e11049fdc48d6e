/*
 * Declares the COM-visible BEG certificate steps: build the antragsbestaetigung object from a
 * building, write it to XML, then validate that file by name.
 */
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace TorlaFen
{
    [ComVisible(true)]
    public interface ICreateCertificateBEG
    {
        BEG_KfW_antragsbestaetigung.antragsbestaetigung CreateCertificateDataObjectFromBuilding(DIN18599Building pBuilding);

        /// <summary>
        /// Error text comes back as one string with no argument.
        /// </summary>
        string GetDetailErrors();

        bool WriteCertificateXML(BEG_KfW_antragsbestaetigung.antragsbestaetigung pDataObject, string pFilename);

        string ValidateCertificateXml(string pFilename);
    }
}
