/*
 * Declares the COM-visible interfaces through which outside callers turn a computed
 * DIN18599Building into data objects for energy certificates and related documents under several
 * rule sets. The EnEV, GEG 2020, GEG 2023 and GEG 2024 interfaces share one shape: build a data
 * object from consumption or from a building, write it to an XML file, validate a file by name,
 * and fetch error details. BEG23 and SFP keep the write, validate and error members but change how
 * objects are created, and ICreateOutputGG returns its result as a string.
 */
using DIN18599DataModel.P0GeneralModel;

/// <summary>
/// dieses Namespace stellt Controls zur einfachen Erzeugung von Energieausweisen aus fertig gerechneten DIN18599-Daten zur Verfügung.
/// </summary>
namespace TorlaFen
{
    /// <summary>
    /// ComVisible exposes this interface to COM clients, and the interface layout follows
    /// declaration order, so reordering or changing members breaks clients that are already
    /// compiled against it.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    public interface ICreateCertificateEnEV
    {
        /// <summary>
        /// The consumption variants take no arguments, unlike the FromBuilding variants, which
        /// receive the computed building.
        /// </summary>
        TorlaFen.DataModel.EnEV.EnEVDaten CreateCertificateDataObjectForConsumptionResidential();
        TorlaFen.DataModel.EnEV.EnEVDaten CreateCertificateDataObjectForConsumptionNonResidential();

        TorlaFen.DataModel.EnEV.EnEVDaten CreateCertificateDataObjectFromBuildingNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);
        TorlaFen.DataModel.EnEV.EnEVDaten CreateCertificateDataObjectFromBuildingResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);

        /// <summary>
        /// Validation takes a file name rather than a data object, so it checks XML already on
        /// disk, for example a file produced by WriteCertificateXML.
        /// </summary>
        string ValidateCertificateXml(string pFilename);
        string GetDetailErrors();
        /// <summary>
        /// Success is reported only through the bool return, so callers must check it.
        /// </summary>
        bool WriteCertificateXML(DataModel.EnEV.EnEVDaten pDataObject, string pFilename);
    }

    [System.Runtime.InteropServices.ComVisible(true)]
    public interface ICreateCertificateGEG
    {
        /// <summary>
        /// Same contract as the EnEV interface, but every data object comes from the
        /// Kontrollsystem_GEG_2020 types.
        /// </summary>
        Kontrollsystem_GEG_2020.GEGDaten CreateCertificateDataObjectForConsumptionResidential();
        Kontrollsystem_GEG_2020.GEGDaten CreateCertificateDataObjectForConsumptionNonResidential();

        Kontrollsystem_GEG_2020.GEGDaten CreateCertificateDataObjectFromBuildingNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);
        Kontrollsystem_GEG_2020.GEGDaten CreateCertificateDataObjectFromBuildingResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);


        string ValidateCertificateXml(string pFilename);
        string GetDetailErrors();
        bool WriteCertificateXML(Kontrollsystem_GEG_2020.GEGDaten pDataObject, string pFilename);
    }

    [System.Runtime.InteropServices.ComVisible(true)]
    public interface ICreateCertificateGEG23
    {
        Kontrollsystem_GEG_2023.GEGDaten CreateCertificateDataObjectForConsumptionResidential();
        Kontrollsystem_GEG_2023.GEGDaten CreateCertificateDataObjectForConsumptionNonResidential();

        Kontrollsystem_GEG_2023.GEGDaten CreateCertificateDataObjectFromBuildingNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);
        Kontrollsystem_GEG_2023.GEGDaten CreateCertificateDataObjectFromBuildingResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);


        string ValidateCertificateXml(string pFilename);
        string GetDetailErrors();
        bool WriteCertificateXML(Kontrollsystem_GEG_2023.GEGDaten pDataObject, string pFilename);
        /// <summary>
        /// Added from GEG 2023 on, this member returns the serialised XML as a string instead of
        /// writing a file.
        /// </summary>
        string WriteCertificateXMLToString(Kontrollsystem_GEG_2023.GEGDaten pDataObject);
    }

    [System.Runtime.InteropServices.ComVisible(true)]
    public interface ICreateCertificateGEG24
    {
        /// <summary>
        /// Mirrors the GEG 2023 interface member for member, using the Kontrollsystem_GEG_2024
        /// types.
        /// </summary>
        Kontrollsystem_GEG_2024.GEGDaten CreateCertificateDataObjectForConsumptionResidential();
        Kontrollsystem_GEG_2024.GEGDaten CreateCertificateDataObjectForConsumptionNonResidential();

        Kontrollsystem_GEG_2024.GEGDaten CreateCertificateDataObjectFromBuildingNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);
        Kontrollsystem_GEG_2024.GEGDaten CreateCertificateDataObjectFromBuildingResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);


        string ValidateCertificateXml(string pFilename);
        string GetDetailErrors();
        bool WriteCertificateXML(Kontrollsystem_GEG_2024.GEGDaten pDataObject, string pFilename);
        string WriteCertificateXMLToString(Kontrollsystem_GEG_2024.GEGDaten pDataObject);
    }

    [System.Runtime.InteropServices.ComVisible(true)]
    public interface ICreateCertificateBEG23
    {
        /// <summary>
        /// One creation method only, with no residential or non-residential split and no
        /// consumption variant.
        /// </summary>
        BzA_Aantragsbestaetigung_V6.antragsbestaetigung CreateCertificateDataObjectFromBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);

        string GetDetailErrors();
        bool WriteCertificateXML(BzA_Aantragsbestaetigung_V6.antragsbestaetigung pDataObject, string pFilename);

        string ValidateCertificateXml(string pFilename);
    }

    [System.Runtime.InteropServices.ComVisible(true)]
    public interface ICreateCertificateSFP
    {
        TorlaFen.DataModel.Sanierungsfahrplan.TiSFPProjekt CreateCertificateDataObjectFromBuildingResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);
        /// <summary>
        /// Returns nothing and takes a second building, pModBuilding, separate from the building
        /// the project object was created from.
        /// </summary>
        void AddModernisation(TorlaFen.DataModel.Sanierungsfahrplan.TiSFPProjekt pDataObject, TorlaFen.DataModel.Sanierungsfahrplan.TMassnahmenpaket pModernisation, DIN18599DataModel.P0GeneralModel.DIN18599Building pModBuilding);

        string ValidateCertificateXml(string pFilename);
        string GetDetailErrors();
        bool WriteCertificateXML(DataModel.Sanierungsfahrplan.TiSFPProjekt pDataObject, string pFilename);
    }

    [System.Runtime.InteropServices.ComVisible(true)]
    public interface ICreateOutputGG
    {
        /// <summary>
        /// The short type name DIN18599Building resolves through the using directive at the top,
        /// and the output comes back as a string rather than a file.
        /// </summary>
        string CreateOutputForGuetegemeinschaft(DIN18599Building pBuildingGEG, string pSoftware, string pHersteller, string pBearbeiter);
    }
}
