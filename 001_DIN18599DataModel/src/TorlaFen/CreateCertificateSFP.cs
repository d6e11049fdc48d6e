/*
 * Builds a renovation-roadmap project from a residential DIN 18599 building, then extends it in
 * place with modernisation packages. It can also validate an XML file against the local project
 * schema and write a project to XML. The expected order is create, then AddModernisation once per
 * package, then write. Detail messages from the last validation stay in _DetailErrors for
 * GetDetailErrors. The create and add methods have no null checks or catch blocks, so exceptions
 * reach the caller.
 */
using System;
using System.Runtime.InteropServices;
using TorlaFen.Utilities;
using TorlaFen.DataModel.Sanierungsfahrplan;
using TorlaFen.DataModel;
using DIN18599DataModel.P0GeneralModel;

namespace TorlaFen
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class CreateCertificateSFP : ICreateCertificateSFP
    {
        /// <summary>
        /// Detail messages from the last validation on this instance, empty before the first one.
        /// </summary>
        String _DetailErrors = "";

        public CreateCertificateSFP()
        {
        }

        #region ICreateCertificateSFP Members

        /// <summary>
        /// A new project is passed to the transfer, which fills it from the building.
        /// </summary>
        public TiSFPProjekt CreateCertificateDataObjectFromBuildingResidential(DIN18599Building pBuilding)
        {
            TiSFPProjekt result = new TiSFPProjekt();

            // Transfer given data to SFP
            TransferBuildingDataSFP.SetEnEVDataObjectFromDIN1899Building_Residential(result, pBuilding);

            return result;
        }

        /// <summary>
        /// Changes pDataObject in place using the package and the modernised building, and returns
        /// nothing.
        /// </summary>
        public void AddModernisation(TiSFPProjekt pDataObject, TMassnahmenpaket pModernisation, DIN18599Building pModBuilding)
        {
            TransferBuildingDataSFP.AddModernisation(pDataObject, pModernisation, pModBuilding);
        }

        public string ValidateCertificateXml(string pFilename)
        {
            string out_Errors = "";
            string out_DetailErrors = "";

            // The schema comes from the local TiSFPProjekt.xsd under InputFiles; it has no
            // target namespace, so the namespace argument is empty.
            Utilities.Utilities.ValidateXml(ref out_Errors, ref out_DetailErrors,
                                        "",
                                        AppDomain.CurrentDomain.BaseDirectory + "InputFiles/" + "TiSFPProjekt.xsd",
                                        pFilename);

            // Replaced on each call, so it holds only the latest validation's details.
            _DetailErrors = out_DetailErrors;
            return out_Errors;
        }

        public string GetDetailErrors()
        {
            return _DetailErrors;
        }

        public bool WriteCertificateXML(TiSFPProjekt pDataObject, string pFilename)
        {
            return Utilities.Utilities.WriteXmlFile(pFilename, pDataObject);
        }

        #endregion
    }
}
