/*
 * Builds EnEV certificate data objects for COM clients. For consumption certificates it returns
 * empty residential or non-residential templates; for demand certificates it fills a new object
 * from a DIN 18599 building. It can also check a certificate XML file against the schema and write
 * an object to a file. ValidateCertificateXml saves its detailed messages in _DetailErrors, so
 * GetDetailErrors only has content after a validation on the same instance.
 */
using System;
using System.Runtime.InteropServices;
using TorlaFen.Utilities;
using TorlaFen.DataModel.EnEV;
using TorlaFen.DataModel;
using DIN18599DataModel.P0GeneralModel;

namespace TorlaFen
{
    /// <summary>
    /// AutoDual makes COM generate a class interface for the public methods, so COM clients can
    /// call them with early or late binding.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class CreateCertificateEnEV : ICreateCertificateEnEV
    {
        /// <summary>
        /// Holds the detail messages from the last ValidateCertificateXml call on this instance,
        /// and stays empty until that call runs.
        /// </summary>
        String _DetailErrors = "";

        public CreateCertificateEnEV()
        {
        }

        #region ICreateCertificateEnEV Members

        /// <summary>
        /// Creates each level of the residential consumption tree before setting the level below
        /// it. Fields left unset stay at their defaults.
        /// </summary>
        public EnEVDaten CreateCertificateDataObjectForConsumptionResidential()
        {
            // This template generates all Elements also if they are not populated
            EnEVDaten result = new EnEVDaten();
            result.EnergieausweisDaten = new anonymeEnEVDaten();
            result.EnergieausweisDaten.Item = new WohngebaeudeDaten();
            result.EnergieausweisDaten.ItemWohngebaeudeDaten.Item = new WohngebaeudeVerbrauchsDaten();
            return result;
        }

        public EnEVDaten CreateCertificateDataObjectForConsumptionNonResidential()
        {
            // This template generates all Elements also if they are not populated
            EnEVDaten result = new EnEVDaten();
            result.EnergieausweisDaten = new anonymeEnEVDaten();
            result.EnergieausweisDaten.Item = new NichtwohngebaeudeDaten();
            result.EnergieausweisDaten.ItemNichtwohngebaeudeDaten.Item = new NichtwohngebaeudeVerbrauchsDaten();
            return result;
        }

        /// <summary>
        /// Returns null in three cases: the building is null, its total final energy input is
        /// exactly 0, or the transfer throws. The caller cannot tell these cases apart.
        /// </summary>
        public EnEVDaten CreateCertificateDataObjectFromBuildingNonResidential(DIN18599Building pBuilding)
        {
            try
            {
                if ((P0BaseClass)pBuilding == null) return null; //16.12.2016 B006 catch Finalenergy 0
                // A null FinalEnergyHs or TotalFinalEnergy along this chain throws, and the catch
                // below turns that into a null result.
                if (pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.fValue == 0) return null;
                EnEVDaten result = new EnEVDaten();

                // Transfer given data to EnEV and complete missing data
                TransferBuildingDataEnEV.SetEnEVDataObjectFromDIN1899Building_NonResidential(result, pBuilding);

                return result;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Works like the non-residential method, with the same null results, but hands the
        /// building to the residential transfer.
        /// </summary>
        public EnEVDaten CreateCertificateDataObjectFromBuildingResidential(DIN18599Building pBuilding)
        {
            try
            {
                if ((P0BaseClass)pBuilding == null) return null; //16.12.2016 B006 catch Finalenergy 0
                if (pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.fValue == 0) return null;
                EnEVDaten result = new EnEVDaten();

                // Transfer given data to EnEV and complete missing data
                TransferBuildingDataEnEV.SetEnEVDataObjectFromDIN1899Building_Residential(result, pBuilding);

                return result;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Returns the summary error text and keeps the detail text for GetDetailErrors. The local
        /// schema file is read from InputFiles under the application base directory.
        /// </summary>
        public string ValidateCertificateXml(string pFilename)
        {
            string out_Errors = "";
            string out_DetailErrors = "";

            Utilities.Utilities.ValidateXml(ref out_Errors, ref out_DetailErrors,
                                                                        "https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd",
                                                                        AppDomain.CurrentDomain.BaseDirectory + "InputFiles/" + "Kontrollsystem_Versionsstand_2016-06-30.xsd",
                                                                        pFilename);
            // Each validation replaces the previous detail text.
            _DetailErrors = out_DetailErrors;
            return out_Errors;
        }

        public string GetDetailErrors()
        {
            return _DetailErrors;
        }

        /// <summary>
        /// Returns the success flag of WriteXmlFile unchanged.
        /// </summary>
        public bool WriteCertificateXML(EnEVDaten pDataObject, string pFilename)
        {
            return Utilities.Utilities.WriteXmlFile(pFilename, pDataObject);
        }
        #endregion
    }
}
