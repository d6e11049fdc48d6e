using System.Collections.Generic;
using System;
using System.Xml.Serialization;
using System.IO;
using System.Text;
using System.Runtime.InteropServices;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace CyvaNo
{
  /// <remarks/>
  [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
  [System.SerializableAttribute()]
  [System.ComponentModel.DesignerCategoryAttribute("code")]
  [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
  [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = false)]
  [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
  [ComVisibleAttribute(true)]
  public class Supplement3Project : BaseObject
  {
    [System.Xml.Serialization.XmlIgnore]
    private const float MinimumEnergyThreshold = 0.001F;

		[XmlIgnoreAttribute]
		public ControlVariablesForChapterVisibilities Visibilities { get; set; } = new ControlVariablesForChapterVisibilities();

		private string calculatedBasedOn18599EditionField;

    private AdressData addressOfBuildingField;

    private AdressData addressOfEnergyAuditorField;

    private Building buildingField;

    private BuildingContext buildingContextField;

    private List<Material> buildingMaterialsField;

    private EnergyCertificate energyCertificateField;

    private ProjectSoftware softwareField;

    private ProjectVariant variantField;

    private TypeOfProject typeOfProjectField;

    /// <remarks/>
    public Supplement3Project()
    {
      this.typeOfProjectField = new TypeOfProject();
      this.variantField = new ProjectVariant();
      this.softwareField = new ProjectSoftware();
      this.energyCertificateField = new EnergyCertificate();
      this.buildingMaterialsField = new List<Material>();
      this.buildingContextField = new BuildingContext();
      this.buildingField = new Building();
      this.addressOfEnergyAuditorField = new AdressData();
      this.addressOfBuildingField = new AdressData();
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string CalculatedBasedOn18599Edition
    {
      get
      {
        return this.calculatedBasedOn18599EditionField;
      }
      set
      {
        this.calculatedBasedOn18599EditionField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public AdressData AddressOfBuilding
    {
      get
      {
        return this.addressOfBuildingField;
      }
      set
      {
        this.addressOfBuildingField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public AdressData AddressOfEnergyAuditor
    {
      get
      {
        return this.addressOfEnergyAuditorField;
      }
      set
      {
        this.addressOfEnergyAuditorField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public Building Building
    {
      get
      {
        return this.buildingField;
      }
      set
      {
        this.buildingField = value;
      }
    }


    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public BuildingContext BuildingContext
    {
      get
      {
        return this.buildingContextField;
      }
      set
      {
        this.buildingContextField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    [System.Xml.Serialization.XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
    [ComVisibleAttribute(false)]
    public List<Material> BuildingMaterials
    {
      get
      {
        return this.buildingMaterialsField;
      }
      set
      {
        this.buildingMaterialsField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public EnergyCertificate EnergyCertificate
    {
      get
      {
        return this.energyCertificateField;
      }
      set
      {
        this.energyCertificateField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public ProjectSoftware Software
    {
      get
      {
        return this.softwareField;
      }
      set
      {
        this.softwareField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public ProjectVariant Variant
    {
      get
      {
        return this.variantField;
      }
      set
      {
        this.variantField = value;
      }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public TypeOfProject TypeOfProject
    {
      get
      {
        return this.typeOfProjectField;
      }
      set
      {
        this.typeOfProjectField = value;
      }
    }
    #region own code
    public void CalculateValuesAndValidateValues(bool bRecursive = true)
    {
      if (bRecursive && Building != null)
      {
        Building.CalculateValuesAndValidateValues(bRecursive);
      }

    }

    /// <summary>
    /// Serialize this instance to an xml file
    /// </summary>
    /// <param name="pFilename">Filename and path which will be used for saving the serialized object</param>
    /// <returns>true means ok, false means an exception occurred (see except)</returns>
    public bool SaveToFile(string pFilename, out Exception except)
    {
      except = SaveToFile(pFilename);
      return except == null;
    }

    /// <summary>
    /// Serialize this instance to an xml file
    /// </summary>
    /// <param name="pFilename">Filename and path which will be used for saving the serialized object</param>
    /// <returns>null means ok, otherwise the exception that occurred</returns>
    public Exception SaveToFile(string pFilename)
    {
      XmlSerializer xmlSerializer = new XmlSerializer(typeof(Supplement3Project));
      StreamReader sr = null;
      MemoryStream mem = null;
      try
      {
        mem = new MemoryStream();
        xmlSerializer.Serialize(mem, this);

        mem.Seek(0, SeekOrigin.Begin);
        sr = new StreamReader(mem);

        File.WriteAllText(pFilename, FitFromUwz(sr.ReadToEnd()));
      }
      catch (Exception e)
      {
        return e;
      }
      finally
      {
        if (sr != null)
          sr.Dispose();
        if (mem != null)
          mem.Dispose();
      }
      return null;
    }

    public bool SaveXMLByStream(string pFilename, out Exception pExcept)
    {
      pExcept = null;
      try
      {
        MemoryStream mem = Serialize(out pExcept);
        if (mem == null)
          return false;
        using (FileStream fileStream = File.Create(pFilename)) // dieser Block sichert das Zugriffsendezusammen mit dem Schließen
        {
          using (var reader = new System.IO.StreamReader(mem))
          {
            reader.BaseStream.Seek(0, SeekOrigin.Begin);
            reader.BaseStream.CopyTo(fileStream);
          }

        }
        return true;
      }
      catch (Exception ex)
      {
        pExcept = ex;
      }
      return false;
    }

    /// <summary>
    /// Serialize this instance to a memory stream
    /// </summary>
    /// <param name="pExcept">Exception in case of an error</param>
    /// <returns>Serialized xml stream of this instance</returns>
    public MemoryStream Serialize(out Exception pExcept)
    {
      pExcept = null;
      try
      {
        XmlSerializer xmlSerializer = new XmlSerializer(typeof(Supplement3Project));
        MemoryStream mem = new MemoryStream();
        xmlSerializer.Serialize(mem, this);

        mem.Seek(0, SeekOrigin.Begin);
        return mem;
      }
      catch (Exception e)
      {
        pExcept = e;
        return null;
      }
    }

    /// <summary>
    /// Loads an instance model with the data of the specified xml file
    /// </summary>
    /// <param name="pFilename">Filename and path of the xml file from which the method tries to load</param>
    /// <returns>An instance of the model with the data specified in the xml file</returns>
    public static Supplement3Project LoadFromFile(string pFilename)
    {
      return Deserialize(File.ReadAllText(pFilename));
    }

    /// <summary>
    /// Tries to create an instance of the project from string.
    /// </summary>
    /// <param name="pXml">Project parameters in xml</param>
    /// <returns>An instance of the model with the data specified in the xml file</returns>
    public static Supplement3Project Deserialize(string pXml)
    {
      XmlSerializer xmlSerializer = new XmlSerializer(typeof(Supplement3Project));
      pXml = FitFromUwz(pXml);

      using (MemoryStream mem = new MemoryStream(Encoding.UTF8.GetBytes(pXml)))
        return (Supplement3Project)xmlSerializer.Deserialize(System.Xml.XmlReader.Create(mem));
    }

    private static string FitFromUwz(string xml)
    {
      if (xml.Contains("xmlns=\"http://www.18599siegel.de/schema/Beiblatt3\""))
      {
        if (!xml.Contains("xmlns:gg3=\"http://www.18599siegel.de/schema/Beiblatt3\""))
        {
          xml = xml.Replace("xmlns=\"http://www.18599siegel.de/schema/Beiblatt3\"", "xmlns:gg3=\"http://www.18599siegel.de/schema/Beiblatt3\"");
        }
        else
        {
          xml = xml.Replace("xmlns=\"http://www.18599siegel.de/schema/Beiblatt3\"", string.Empty);
        }
      }

      xml = xml.Replace("<Supplement3Project", "<gg3:Supplement3Project");
      xml = xml.Replace("</Supplement3Project", "</gg3:Supplement3Project");

      return xml;
    }

    /// <summary>
    /// Removes the xml elements with the xsi:nil="true" for a more readable output
    /// </summary>
    /// <param name="input">XML to be corrected</param>
    /// <returns>Corrected XML</returns>
    public static string StripNullableEmptyXmlElements(string input, bool compactOutput = true)
    {

      string result = Regex.Replace(input, @"<\w+\s+\w+:nil=""true""(\s+xmlns=""http://www.18599siegel.de/schema/Beiblatt3"")?\s*/>", string.Empty, RegexOptions.IgnoreCase | RegexOptions.Multiline | RegexOptions.Compiled | RegexOptions.IgnorePatternWhitespace);

      if (compactOutput)
      {
        // remove empty lines

        StringBuilder sb = new StringBuilder();

        using (StringReader reader = new StringReader(result))
        {
          string line;

          while ((line = reader.ReadLine()) != null)
          {
            if (line.Trim() != string.Empty)
              sb.AppendLine(line);
          }
        }

        result = sb.ToString();
      }

      XDocument doc = XDocument.Parse(result);

      List<XElement> toRemove = doc.Root.Descendants().Where(element => (element.IsEmpty || string.IsNullOrEmpty(element.Value.Trim()) && !element.Descendants().Any()) && !element.HasAttributes).ToList();
      while (toRemove.Count > 0)
      {
        List<XElement> parents = toRemove.Select(element => element.Parent).Distinct().Where(parent => parent != null).ToList();
        toRemove.ForEach(element => element.Remove());
        toRemove = parents.Where(parent => (parent.IsEmpty || string.IsNullOrEmpty(parent.Value.Trim()) && !parent.Descendants().Any()) && !parent.HasAttributes).ToList();
      }

      // removes the explicit namespeace attribute if it is the same as the root element
      foreach (XElement element in doc.Root.Descendants())
      {
        if (element.Name.NamespaceName == "" || element.Name.NamespaceName == "http://www.18599siegel.de/schema/Beiblatt3")
        {
          element.Attributes("xmlns").Remove();
          element.Name = element.Parent.Name.Namespace + element.Name.LocalName;
        }
      }

      result = doc.ToString();

      return result;
    }

    #region void DoVisibilitiesCheck();

    /// <summary>
    /// Überfollüssig, weil die Hülle diese Dinge füllen sollte.
    /// </summary>
    public void DoVisibilitiesCheck()
    {
      float heatingEnergyFromResidentialZones = 0;
      float coolingOnlyAC_ResidentialZones = 0;

      float heatingOnlyAC_NonResidentialZones = 0;
      float coolingEnergyFromNonResidentialZones = 0;

      //set initial state to negative
      Visibilities.IsResidential = false;
      Visibilities.IsNonResidential = false;
      Visibilities = new ControlVariablesForChapterVisibilities();

      // figurate out, wether if residential or non-residential zones occurr in whole building
      if (Building?.Zones != null)
      {
        foreach (Zone zone in Building.Zones)
        {
          if (zone.UserProfile != null)
          {
            if (zone.UserProfile.IsResidential)
            {
              Visibilities.IsResidential = true;
              //chapter 3.5 (Page 24)
              heatingEnergyFromResidentialZones += zone.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC;

              //chapter 3.11 (Page 37)
              coolingOnlyAC_ResidentialZones += zone.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC;
            }

            else
            {
              Visibilities.IsNonResidential = true;
              //chapter 3.5 (Page 24)
              heatingOnlyAC_NonResidentialZones += zone.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC;

              //chapter 3.11 (Page 37)
              coolingEnergyFromNonResidentialZones += zone.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC;
            }
          }
        }
      }

      // chapter 3.5 (Page 24): "Solltemperaturen Heizung"
      // was property "beheizt" (heated)
      if (Building?.EnergyResults?.EnergyNeed?.Absolute != null)
      {
        Visibilities.IsHeated = (Building.EnergyResults.EnergyNeed.Absolute.HeatingTotal + Building.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC) > MinimumEnergyThreshold;

        // 3.5 (Page 24) Chapter nsprechend (6a Heizung ohne kl.A.)
        // was property "beheizt_statisch" (heated_static)
        Visibilities.IsHeatedStatic = (Building.EnergyResults.EnergyNeed.Absolute.HeatingTotal - Building.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC) > MinimumEnergyThreshold;

        // chapter 3.5 (Page 24); IsHeatedByAC ("6a Heizung nur kl.A.", &)
        Visibilities.IsHeatedByAC = (Building.EnergyResults.EnergyNeed.Absolute.HeatingOnlyAC > MinimumEnergyThreshold);

        // was property "beheizt_kA_NWG" (heated_kA_NWG)
        Visibilities.IsHeatedByAC_NonRes = heatingOnlyAC_NonResidentialZones > MinimumEnergyThreshold;

        // was property "beheizt_kA_WBT" (heated_kA_WBT)
        Visibilities.IsHeatedByAC_Res = heatingEnergyFromResidentialZones > MinimumEnergyThreshold;

        // was property "wird_gekühlt" (is_cooled)
        Visibilities.IsCooled = (Building.EnergyResults.EnergyNeed.Absolute.CoolingTotal + Building.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC) > 0;



        // was property "kühlung_statisch" (cooling_static)
        // chapter  3.11 (Page 37)
        Visibilities.IsCooledStatic = (Building.EnergyResults.EnergyNeed.Absolute.CoolingTotal - Building.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC) > 0;

        // chapter 3.11 (Page 37)
        Visibilities.IsCooledByAC = Building.EnergyResults.EnergyNeed.Absolute.CoolingOnlyAC > 0;

        // was property "kühlung_kA_NWG" (cooling_kA_NWG)
        // chapter 3.11 (Page 37)
        Visibilities.IsCooledByAC_NonRes = coolingEnergyFromNonResidentialZones > MinimumEnergyThreshold;

        // was property "kühlung_kA_WBT" (cooling_kA_WBT)
        // chapter 3.11 (Page 37)
        Visibilities.IsCooledByAC_Res = coolingOnlyAC_ResidentialZones > MinimumEnergyThreshold;

        // chapter 3.7 (Page 29)
        Visibilities.HasDHW = Building.EnergyResults.EnergyNeed.Absolute.DHW > 0;
      }



      // was property "Bereich_mit_ELT" (wbt_housing_complex"
      if (!Visibilities.IsNonResidential)
      {
        // chapter 3.9 (Page 31)
        Visibilities.HasLighting = false;
        // chapter 3.10 (Page 34)
        Visibilities.IsMechanicallyVentilated = false;
        // chapter 3.12 (Page 39)
        Visibilities.HasHumdification = false;
      }

      else
      {

        // chapter 3.9 (Page 31)
        if (Building?.EnergyResults?.DeliveredEnergy?.ElectricalEnergyDemand?.Absolute != null)
        {
          Visibilities.HasLighting = Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Lighting > 0;

          // chapter 3.10 (Page 34)
          Visibilities.IsMechanicallyVentilated = Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Ventilation > 0;

          if (Visibilities.IsMechanicallyVentilated)
          {
            if (Building?.EnergyResults?.EnergyNeed?.Absolute?.Humidification != null)
            {
              // was property Dampfb
              Visibilities.HasHumdification = Building.EnergyResults.EnergyNeed.Absolute.Humidification > 0;
            }
          }
          else
          {
            // chapter 3.12 (Page 39)
            Visibilities.HasHumdification = false;
          }
        }
      }

      if (Building?.EnergyResults?.DeliveredEnergy?.ElectricalEnergyEnergyProduced != null)
      {
        // chapter 3.13 (Page 39)
        Visibilities.HasRenewables = Building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute.Total > 0;
      }
      else
      {
        Visibilities.HasRenewables = false;
      }

      // Checks if there is a valid District Heating or Cooling System
      Visibilities.HasDistrictHeatingOrCooling = Building?.SystemIntegration != null;

    }
    #endregion

    #endregion
  }
}
