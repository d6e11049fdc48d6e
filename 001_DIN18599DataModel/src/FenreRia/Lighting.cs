using System;
using System.CodeDom.Compiler;
using System.Xml.Serialization;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.InteropServices;


namespace FenreRia
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class Lighting : InformationCategory
    {

        private int fullOperatingTimeOfLightingField;

        private int numberOfLightingAreasField;

        private int numberOfZonesField;

        private List<LightingArea> areasField;

        private LightingCharacteristics characteristicsField;

        private LightingEnergyBalance energyBalanceField;

        public Lighting()
        {
            this.energyBalanceField = new LightingEnergyBalance();
            this.characteristicsField = new LightingCharacteristics();
            this.areasField = new List<LightingArea>();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int FullOperatingTimeOfLighting
        {
            get
            {
                return this.fullOperatingTimeOfLightingField;
            }
            set
            {
                this.fullOperatingTimeOfLightingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfLightingAreas
        {
            get
            {
                return this.numberOfLightingAreasField;
            }
            set
            {
                this.numberOfLightingAreasField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfZones
        {
            get
            {
                return this.numberOfZonesField;
            }
            set
            {
                this.numberOfZonesField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [ComVisible(false)]
        public List<LightingArea> Areas
        {
            get
            {
                return this.areasField;
            }
            set
            {
                this.areasField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LightingCharacteristics Characteristics
        {
            get
            {
                return this.characteristicsField;
            }
            set
            {
                this.characteristicsField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LightingEnergyBalance EnergyBalance
        {
            get
            {
                return this.energyBalanceField;
            }
            set
            {
                this.energyBalanceField = value;
            }
        }

        public void CalculateValuesAndValidateValues(bool bRecursive =true)
        {
            if (EnergyBalance == null)
            {   return; }
            ToSpecificAndClculteExpenditures(EnergyBalance.EnergyAbsolute, EnergyBalance.EnergyPerConditionedArea = new BaseEnergyForConditionedAreas(), (float)energyBalanceField.TotalConditionedArea);
            ToSpecificAndClculteExpenditures(EnergyBalance.EnergyAbsolute, EnergyBalance.EnergyPerTotalArea        = new BaseEnergyForConditionedAreas(), (float)EnergyBalance.TotalServicedArea      );
            ToExpenditureNumbers            (EnergyBalance.EnergyAbsolute, EnergyBalance.ExpenditureNumber         = new BaseEnergyForConditionedAreas()                                                       );
        }
        private void ToSpecificAndClculteExpenditures(BaseEnergyForConditionedAreas pTargetPerArea, BaseEnergyForConditionedAreas pEnergyValues, float pArea)
        {
            if (pArea < 0.001f)
            { return; }
            pEnergyValues.b                = pTargetPerArea.b                / pArea;
            pEnergyValues.f                = pTargetPerArea.f                / pArea;
            pEnergyValues.f_in             = pTargetPerArea.f_in             / pArea;
            pEnergyValues.f_self           = pTargetPerArea.f_self           / pArea;
            pEnergyValues.OverheadOfSystem = pTargetPerArea.OverheadOfSystem / pArea;
        }
        private void ToExpenditureNumbers(BaseEnergyForConditionedAreas pTargetAbsolute, BaseEnergyForConditionedAreas pExpenditureNumber)
        {
            if (pTargetAbsolute.b < 0.001f)
            { return; }
            pExpenditureNumber.f_in = pTargetAbsolute.f_in / pTargetAbsolute.b;
        }
    }
}
