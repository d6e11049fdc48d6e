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
    [XmlInclude(typeof(BuildingFabricTotals))]
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class GroupedElements
    {
        private OpaqueElements facadeToOutsideAirField;

        private OpaqueElements upperCompletionToOutsideAirField;

        private OpaqueElements lowerCompletionToOutsideAirField;

        private OpaqueElements elementsInContactWithGroundField;

        private OpaqueElements upperCompletionToUnheatedAreasField;

        private OpaqueElements lowerCompletionToUnheatedAreasField;

        private OpaqueElements elementsToUnheatedAreasField;

        private OpaqueElements doorsAndShutterBoxesField;

        private OpaqueElements elementsToHeatedAreasOutsideField;

        private OpaqueElements basePlateWithoutBasementField;

        private OpaqueElements elementsTouchingGroundOfUnheatedBasementField;

        private OpaqueElements elementsTouchingGroundOfHeatedBasementField;

        private TransparentElements verticalWindowsField;

        private TransparentElements roofWindowsField;

        private TransparentElements lightDomesField;

        private TransparentElements glazedDoorsField;

        private TransparentElements doubleSkinFacadesField;

        private TransparentElements mullionTransomFacadeField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements FacadeToOutsideAir
        {
            get
            {
                return facadeToOutsideAirField;
            }
            set
            {
                facadeToOutsideAirField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements UpperCompletionToOutsideAir
        {
            get
            {
                return upperCompletionToOutsideAirField;
            }
            set
            {
                upperCompletionToOutsideAirField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements LowerCompletionToOutsideAir
        {
            get
            {
                return lowerCompletionToOutsideAirField;
            }
            set
            {
                lowerCompletionToOutsideAirField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements ElementsInContactWithGround
        {
            get
            {
                return elementsInContactWithGroundField;
            }
            set
            {
                elementsInContactWithGroundField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements UpperCompletionToUnheatedAreas
        {
            get
            {
                return upperCompletionToUnheatedAreasField;
            }
            set
            {
                upperCompletionToUnheatedAreasField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements LowerCompletionToUnheatedAreas
        {
            get
            {
                return lowerCompletionToUnheatedAreasField;
            }
            set
            {
                lowerCompletionToUnheatedAreasField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements ElementsToUnheatedAreas
        {
            get
            {
                return elementsToUnheatedAreasField;
            }
            set
            {
                elementsToUnheatedAreasField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements DoorsAndShutterBoxes
        {
            get
            {
                return doorsAndShutterBoxesField;
            }
            set
            {
                doorsAndShutterBoxesField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements ElementsToHeatedAreasOutside
        {
            get
            {
                return elementsToHeatedAreasOutsideField;
            }
            set
            {
                elementsToHeatedAreasOutsideField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements BasePlateWithoutBasement
        {
            get
            {
                return basePlateWithoutBasementField;
            }
            set
            {
                basePlateWithoutBasementField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements ElementsTouchingGroundOfUnheatedBasement
        {
            get
            {
                return elementsTouchingGroundOfUnheatedBasementField;
            }
            set
            {
                elementsTouchingGroundOfUnheatedBasementField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public OpaqueElements ElementsTouchingGroundOfHeatedBasement
        {
            get
            {
                return elementsTouchingGroundOfHeatedBasementField;
            }
            set
            {
                elementsTouchingGroundOfHeatedBasementField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TransparentElements VerticalWindows
        {
            get
            {
                return verticalWindowsField;
            }
            set
            {
                verticalWindowsField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TransparentElements RoofWindows
        {
            get
            {
                return roofWindowsField;
            }
            set
            {
                roofWindowsField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TransparentElements LightDomes
        {
            get
            {
                return lightDomesField;
            }
            set
            {
                lightDomesField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TransparentElements GlazedDoors
        {
            get
            {
                return glazedDoorsField;
            }
            set
            {
                glazedDoorsField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TransparentElements DoubleSkinFacades
        {
            get
            {
                return doubleSkinFacadesField;
            }
            set
            {
                doubleSkinFacadesField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public TransparentElements MullionTransomFacade
        {
            get
            {
                return mullionTransomFacadeField;
            }
            set
            {
                mullionTransomFacadeField = value;
            }
        }

        public GroupedElements()
        {
            mullionTransomFacadeField = new TransparentElements();
            doubleSkinFacadesField = new TransparentElements();
            glazedDoorsField = new TransparentElements();
            lightDomesField = new TransparentElements();
            roofWindowsField = new TransparentElements();
            verticalWindowsField = new TransparentElements();
            elementsTouchingGroundOfHeatedBasementField = new OpaqueElements();
            elementsTouchingGroundOfUnheatedBasementField = new OpaqueElements();
            basePlateWithoutBasementField = new OpaqueElements();
            elementsToHeatedAreasOutsideField = new OpaqueElements();
            doorsAndShutterBoxesField = new OpaqueElements();
            elementsToUnheatedAreasField = new OpaqueElements();
            lowerCompletionToUnheatedAreasField = new OpaqueElements();
            upperCompletionToUnheatedAreasField = new OpaqueElements();
            elementsInContactWithGroundField = new OpaqueElements();
            lowerCompletionToOutsideAirField = new OpaqueElements();
            upperCompletionToOutsideAirField = new OpaqueElements();
            facadeToOutsideAirField = new OpaqueElements();
        }
    }
}
