using System;
using System.Linq;
using System.Runtime.InteropServices;
using TorlaFen.Utilities;
using TorlaFen.DataModel;
using Kontrollsystem_GEG_2023;
using DIN18599DataModel.P0GeneralModel;

namespace TorlaFen
{
    /// <summary>
    /// COM-visible entry point for GEG 2023 certificates.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class CreateCertificateGEG23 : ICreateCertificateGEG23
    {
        /// <summary>
        /// Overwritten by each ValidateCertificateXml call; GetDetailErrors returns only the last
        /// run.
        /// </summary>
        String _DetailErrors = "";
        /// <summary>
        /// Constructor of CreateCertificateGEG class
        /// </summary>
        /// <returns>nothing</returns>
        public CreateCertificateGEG23()
        {
        }

        #region ICreateCertificateGEG Members

        /// <summary>
        /// Creates/Instances GEGData structure for residential consumption data
        /// </summary>
        /// <returns>GEGDaten (GEG xml data)</returns>
        public GEGDaten CreateCertificateDataObjectForConsumptionResidential()
        {
            // This template generates all Elements also if they are not populated
            GEGDaten result = new GEGDaten();
            // Only the top two levels are created; deeper elements stay null until the caller
            // fills them.
            result.EnergieausweisDaten = new anonymeGEGDaten();
            result.EnergieausweisDaten.Item = new WohngebaeudeDaten();            
            return result;
        }

        /// <summary>
        /// Creates/Instances GEGData structure for non-residential consumption data
        /// </summary>
        /// <returns>GEGDaten (GEG xml data)</returns>
        public GEGDaten CreateCertificateDataObjectForConsumptionNonResidential()
        {
            GEGDaten result = new GEGDaten();
            result.EnergieausweisDaten = new anonymeGEGDaten();
            result.EnergieausweisDaten.Item = new NichtwohngebaeudeDaten();            
            return result;
        }
        /// <summary>
        /// Creates/Instances GEGData structure from demand-DIN18599-building for non-residential demand-based certificate
        /// </summary>
        /// <param name="pBuilding">P0 structure</param>
        /// <returns>GEGDaten (GEG xml data)</returns>
        public GEGDaten CreateCertificateDataObjectFromBuildingNonResidential(DIN18599Building pBuilding)
        {
            GEGDaten result;
            try
            {
                if ((P0BaseClass)pBuilding == null) return null; //16.12.2016 B006 catch Finalenergy 0
                // The same ResultsGEG20 property as the 2020 class must be present, otherwise null
                // is returned.
                var results = pBuilding.ResultsGEG20;
                if (results == null) return null;
                // The non-residential path tests net energy for zero, while the residential path
                // tests total final energy.
                if (pBuilding.NetEnergy.fValue == 0) return null;


                result = new GEGDaten();

                // Transfer given data to EnEV and complete missing data
                TransferBuildingDataGEG23.SetGEGDataObjectFromDIN1899Building_NonResidential(result, pBuilding);

                return result;
            }
            catch
            {
                // Any exception in the transfer is reduced to null, so callers see the same result
                // as for a rejected building.
                return null;
            }
        }
        /// <summary>
        /// Creates/Instances GEGData structure from demand-DIN18599-building
        /// </summary>
        /// <param name="pBuilding">DIN 18599 structure (P0-structure)</param>
        /// <returns>GEG20Daten (GEG xml data) or null if error</returns>
        public GEGDaten CreateCertificateDataObjectFromBuildingResidential(DIN18599Building pBuilding)
        {
            GEGDaten result;
            try
            {
                if ((P0BaseClass)pBuilding == null) return null; //16.12.2016 B006 catch Finalenergy 0
                var results = pBuilding.ResultsGEG20;
                if (results == null) return null;
                if (pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.fValue == 0) return null;

                result = new GEGDaten();

                // Transfer given data to EnEV and complete missing data
                TransferBuildingDataGEG23.SetGEGDataObjectFromDIN1899Building_Residential(result, pBuilding);

                return result;
            }
            catch
            {
                // Exception handling is done by the calling instance
                return null;
            }
        }

        /// <summary>
        /// validate GEG-XML-file with schemafile
        /// </summary>
        /// <param name="pFilename">filename of GEG-XML-file</param>
        /// <returns>no error</returns>
        public string ValidateCertificateXml(string pFilename)
        {
            string out_Errors = "";
            string out_DetailErrors = "";

            // The schema is loaded from InputFiles under the application base directory, so that
            // file must ship with the assembly.
            Utilities.Utilities.ValidateXml(ref out_Errors, ref out_DetailErrors,
                                            "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd",
                                            AppDomain.CurrentDomain.BaseDirectory + "InputFiles/" + "Kontrollsystem-GEG-2023_V0_1.xsd",
                                            pFilename);
            // Kept for the caller to read via GetDetailErrors after validation.
            _DetailErrors = out_DetailErrors;
            return out_Errors;
        }
        
        /// <summary>
        /// get detail errors of validation
        /// </summary>
        /// <returns>error string</returns>
        public string GetDetailErrors()
        {
            return _DetailErrors;
        }

        /// <summary>
        /// write GEG-XML-file from GEG data structure
        /// </summary>
        /// <param name="pDataObject">GEG-Data structure</param>
        /// <param name="pFilename">GEG-XML-filename</param>
        /// <returns>no error</returns>
        public bool WriteCertificateXML(GEGDaten pDataObject, string pFilename)
        {
            return Utilities.Utilities.WriteXmlFile(pFilename, pDataObject);
        }

        /// <summary>
        /// write GEG data structure to an XML string
        /// </summary>
        /// <param name="pDataObject">GEG-Data structure</param>
        /// <returns>XML string</returns>
        public string WriteCertificateXMLToString(GEGDaten pDataObject)
        {
            // Gives COM clients the serialized XML without writing a file.
            return Utilities.Utilities.WriteXmlFileToString(pDataObject);
        }
        #endregion
    }
}
