namespace FenreRia
{
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    [GeneratedCode("Xsd2Code", "3.4.1")]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    [Serializable]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class BuildingFabricTotals : GroupedElements
    {
        private ElementCollectionBase totalToHeatedAreasOutsideField;

        private ElementCollectionBase totalTransparentAreasField;

        private ElementCollectionBase totalHullAreaField;

        private ElementCollectionBase totalAreaBetweenZonesField;

        private ElementCollectionBase totalToUnheatedAreasField;

        private ElementCollectionBase totalUpperCompletionToOutsideAirField;

        private ElementCollectionBase totalLowerCompletionField;

        private ElementCollectionBase totalFacadeToOutsideAirField;

        private RawElements rawElementsField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalToHeatedAreasOutside
        {
            get
            {
                return totalToHeatedAreasOutsideField;
            }
            set
            {
                totalToHeatedAreasOutsideField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalTransparentAreas
        {
            get
            {
                return totalTransparentAreasField;
            }
            set
            {
                totalTransparentAreasField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalHullArea
        {
            get
            {
                return totalHullAreaField;
            }
            set
            {
                totalHullAreaField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalAreaBetweenZones
        {
            get
            {
                return totalAreaBetweenZonesField;
            }
            set
            {
                totalAreaBetweenZonesField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalToUnheatedAreas
        {
            get
            {
                return totalToUnheatedAreasField;
            }
            set
            {
                totalToUnheatedAreasField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalUpperCompletionToOutsideAir
        {
            get
            {
                return totalUpperCompletionToOutsideAirField;
            }
            set
            {
                totalUpperCompletionToOutsideAirField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalLowerCompletion
        {
            get
            {
                return totalLowerCompletionField;
            }
            set
            {
                totalLowerCompletionField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ElementCollectionBase TotalFacadeToOutsideAir
        {
            get
            {
                return totalFacadeToOutsideAirField;
            }
            set
            {
                totalFacadeToOutsideAirField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public RawElements RawElements
        {
            get
            {
                return rawElementsField;
            }
            set
            {
                rawElementsField = value;
            }
        }

        public BuildingFabricTotals()
        {
            rawElementsField = new RawElements();
            totalFacadeToOutsideAirField = new ElementCollectionBase();
            totalLowerCompletionField = new ElementCollectionBase();
            totalUpperCompletionToOutsideAirField = new ElementCollectionBase();
            totalToUnheatedAreasField = new ElementCollectionBase();
            totalAreaBetweenZonesField = new ElementCollectionBase();
            totalHullAreaField = new ElementCollectionBase();
            totalTransparentAreasField = new ElementCollectionBase();
            totalToHeatedAreasOutsideField = new ElementCollectionBase();
        }
    }
}
