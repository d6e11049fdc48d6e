namespace AlsaDex
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Xml.Serialization;
    using System.Runtime.InteropServices;
    using System;


    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TransparentCharacteristic
    {
        private float gvalueField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float gvalue
        {
            get
            {
                return this.gvalueField;
            }
            set
            {
                this.gvalueField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BaseQuantities
    {
        private DimensionedFloat thicknessField;

        private DimensionedFloat widthField;

        private DimensionedFloat lenghtField;

        private DimensionedFloat piecesField;

        private DimensionedFloat weightField;

        private DimensionedFloat areaField;

        public BaseQuantities()
        {
            this.areaField = new DimensionedFloat();
            this.weightField = new DimensionedFloat();
            this.piecesField = new DimensionedFloat();
            this.lenghtField = new DimensionedFloat();
            this.widthField = new DimensionedFloat();
            this.thicknessField = new DimensionedFloat();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat thickness
        {
            get
            {
                return this.thicknessField;
            }
            set
            {
                this.thicknessField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat width
        {
            get
            {
                return this.widthField;
            }
            set
            {
                this.widthField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat lenght
        {
            get
            {
                return this.lenghtField;
            }
            set
            {
                this.lenghtField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat pieces
        {
            get
            {
                return this.piecesField;
            }
            set
            {
                this.piecesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat weight
        {
            get
            {
                return this.weightField;
            }
            set
            {
                this.weightField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat area
        {
            get
            {
                return this.areaField;
            }
            set
            {
                this.areaField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BaseCharacteristic
    {
        private System.Nullable<float> orientationField;

        private System.Nullable<float> r_valueField;

        private System.Nullable<float> rse_valueField;

        private System.Nullable<float> rsi_valueField;

        private System.Nullable<float> u_valueField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Nullable<float> orientation
        {
            get
            {
                return this.orientationField;
            }
            set
            {
                this.orientationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Nullable<float> r_value
        {
            get
            {
                return this.r_valueField;
            }
            set
            {
                this.r_valueField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Nullable<float> rse_value
        {
            get
            {
                return this.rse_valueField;
            }
            set
            {
                this.rse_valueField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Nullable<float> rsi_value
        {
            get
            {
                return this.rsi_valueField;
            }
            set
            {
                this.rsi_valueField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Nullable<float> u_value
        {
            get
            {
                return this.u_valueField;
            }
            set
            {
                this.u_valueField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class PhotovoltaicField
    {
        private string descriptionField;

        private string inclinationField;

        private string orientationField;

        private float peakPowerField;

        private float yieldsOfPlantField;

        private string qngIDField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description
        {
            get
            {
                return this.descriptionField;
            }
            set
            {
                this.descriptionField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Inclination
        {
            get
            {
                return this.inclinationField;
            }
            set
            {
                this.inclinationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Orientation
        {
            get
            {
                return this.orientationField;
            }
            set
            {
                this.orientationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PeakPower
        {
            get
            {
                return this.peakPowerField;
            }
            set
            {
                this.peakPowerField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float YieldsOfPlant
        {
            get
            {
                return this.yieldsOfPlantField;
            }
            set
            {
                this.yieldsOfPlantField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string qngID
        {
            get
            {
                return this.qngIDField;
            }
            set
            {
                this.qngIDField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class MicroWindPower
    {
        private string descriptionField;

        private float hubHeightOfWindTurbineField;

        private float rotorSurfaceOfWindTurbineField;

        private EnergyYields energyYieldsField;

        private string qngIDField;

        public MicroWindPower()
        {
            this.energyYieldsField = new EnergyYields();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description
        {
            get
            {
                return this.descriptionField;
            }
            set
            {
                this.descriptionField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HubHeightOfWindTurbine
        {
            get
            {
                return this.hubHeightOfWindTurbineField;
            }
            set
            {
                this.hubHeightOfWindTurbineField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RotorSurfaceOfWindTurbine
        {
            get
            {
                return this.rotorSurfaceOfWindTurbineField;
            }
            set
            {
                this.rotorSurfaceOfWindTurbineField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyYields EnergyYields
        {
            get
            {
                return this.energyYieldsField;
            }
            set
            {
                this.energyYieldsField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string qngID
        {
            get
            {
                return this.qngIDField;
            }
            set
            {
                this.qngIDField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class EnergyYields
    {
        private float amountField;

        private float usefulCountableAmountField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Amount
        {
            get
            {
                return this.amountField;
            }
            set
            {
                this.amountField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float UsefulCountableAmount
        {
            get
            {
                return this.usefulCountableAmountField;
            }
            set
            {
                this.usefulCountableAmountField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ElectricityValues
    {
        private float consumedPVField;

        private float fromPublicGridField;

        private float producedPVField;

        private float storageLossField;

        private float toPublicGridField;

        private float totalField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ConsumedPV
        {
            get
            {
                return this.consumedPVField;
            }
            set
            {
                this.consumedPVField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FromPublicGrid
        {
            get
            {
                return this.fromPublicGridField;
            }
            set
            {
                this.fromPublicGridField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ProducedPV
        {
            get
            {
                return this.producedPVField;
            }
            set
            {
                this.producedPVField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float StorageLoss
        {
            get
            {
                return this.storageLossField;
            }
            set
            {
                this.storageLossField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ToPublicGrid
        {
            get
            {
                return this.toPublicGridField;
            }
            set
            {
                this.toPublicGridField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Total
        {
            get
            {
                return this.totalField;
            }
            set
            {
                this.totalField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ElectricalEnergy
    {
        private ElectricityValues annualEnergyField;

        private ElectricityValues sharesField;

        public ElectricalEnergy()
        {
            this.sharesField = new ElectricityValues();
            this.annualEnergyField = new ElectricityValues();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElectricityValues AnnualEnergy
        {
            get
            {
                return this.annualEnergyField;
            }
            set
            {
                this.annualEnergyField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElectricityValues Shares
        {
            get
            {
                return this.sharesField;
            }
            set
            {
                this.sharesField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ElectricityBalance
    {
        private ElectricalEnergy supplyField;

        private ElectricalEnergy useField;

        private EnergyYields energyYieldsField;

        public ElectricityBalance()
        {
            this.energyYieldsField = new EnergyYields();
            this.useField = new ElectricalEnergy();
            this.supplyField = new ElectricalEnergy();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElectricalEnergy Supply
        {
            get
            {
                return this.supplyField;
            }
            set
            {
                this.supplyField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElectricalEnergy Use
        {
            get
            {
                return this.useField;
            }
            set
            {
                this.useField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyYields EnergyYields
        {
            get
            {
                return this.energyYieldsField;
            }
            set
            {
                this.energyYieldsField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TypesOfCHP
    {
        private bool fuelCellField;

        private bool microCHPField;

        private bool otherCHPField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool FuelCell
        {
            get
            {
                return this.fuelCellField;
            }
            set
            {
                this.fuelCellField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MicroCHP
        {
            get
            {
                return this.microCHPField;
            }
            set
            {
                this.microCHPField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool OtherCHP
        {
            get
            {
                return this.otherCHPField;
            }
            set
            {
                this.otherCHPField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class CHPUnitInBuilding
    {
        private float cHPShareInCombinedGenerationField;

        private float electricalPowerOfCHPField;

        private float thermalPowerOfCHPField;

        private float totalEfficiencyOfCHPField;

        private TypesOfCHP typeOfCHPField;

        private UtilityEnergy heatProductionField;

        private string qngIDField;

        public CHPUnitInBuilding()
        {
            this.heatProductionField = new UtilityEnergy();
            this.typeOfCHPField = new TypesOfCHP();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CHPShareInCombinedGeneration
        {
            get
            {
                return this.cHPShareInCombinedGenerationField;
            }
            set
            {
                this.cHPShareInCombinedGenerationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalPowerOfCHP
        {
            get
            {
                return this.electricalPowerOfCHPField;
            }
            set
            {
                this.electricalPowerOfCHPField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ThermalPowerOfCHP
        {
            get
            {
                return this.thermalPowerOfCHPField;
            }
            set
            {
                this.thermalPowerOfCHPField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalEfficiencyOfCHP
        {
            get
            {
                return this.totalEfficiencyOfCHPField;
            }
            set
            {
                this.totalEfficiencyOfCHPField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TypesOfCHP TypeOfCHP
        {
            get
            {
                return this.typeOfCHPField;
            }
            set
            {
                this.typeOfCHPField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UtilityEnergy HeatProduction
        {
            get
            {
                return this.heatProductionField;
            }
            set
            {
                this.heatProductionField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string qngID
        {
            get
            {
                return this.qngIDField;
            }
            set
            {
                this.qngIDField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class UtilityEnergy
    {
        private float cO2EquivalentField;

        private float primaryEnergyFactorField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2Equivalent
        {
            get
            {
                return this.cO2EquivalentField;
            }
            set
            {
                this.cO2EquivalentField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactor
        {
            get
            {
                return this.primaryEnergyFactorField;
            }
            set
            {
                this.primaryEnergyFactorField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BatteryStorage
    {
        private float batteryEfficiencyField;

        private string descriptionField;

        private float effectiveStorageCapacityField;

        private string qngIDField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float BatteryEfficiency
        {
            get
            {
                return this.batteryEfficiencyField;
            }
            set
            {
                this.batteryEfficiencyField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description
        {
            get
            {
                return this.descriptionField;
            }
            set
            {
                this.descriptionField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float EffectiveStorageCapacity
        {
            get
            {
                return this.effectiveStorageCapacityField;
            }
            set
            {
                this.effectiveStorageCapacityField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string qngID
        {
            get
            {
                return this.qngIDField;
            }
            set
            {
                this.qngIDField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ElectricalSystem
    {
        private BatteryStorage batteryStorageField;

        private CHPUnitInBuilding cHPUnitInBuildingField;

        private ElectricityBalance balanceField;

        private System.Collections.Generic.List<MicroWindPower> microWindPowerField;

        private System.Collections.Generic.List<PhotovoltaicField> photovoltaicFieldField;

        public ElectricalSystem()
        {
            this.photovoltaicFieldField = new System.Collections.Generic.List<PhotovoltaicField>();
            this.microWindPowerField = new System.Collections.Generic.List<MicroWindPower>();
            this.balanceField = new ElectricityBalance();
            this.cHPUnitInBuildingField = new CHPUnitInBuilding();
            this.batteryStorageField = new BatteryStorage();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BatteryStorage BatteryStorage
        {
            get
            {
                return this.batteryStorageField;
            }
            set
            {
                this.batteryStorageField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CHPUnitInBuilding CHPUnitInBuilding
        {
            get
            {
                return this.cHPUnitInBuildingField;
            }
            set
            {
                this.cHPUnitInBuildingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElectricityBalance Balance
        {
            get
            {
                return this.balanceField;
            }
            set
            {
                this.balanceField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("MicroWindPower", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<MicroWindPower> MicroWindPower
        {
            get
            {
                return this.microWindPowerField;
            }
            set
            {
                this.microWindPowerField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("PhotovoltaicField", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<PhotovoltaicField> PhotovoltaicField
        {
            get
            {
                return this.photovoltaicFieldField;
            }
            set
            {
                this.photovoltaicFieldField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElements))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(OpaqueElements))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ElementCollectionBase
    {
        private float areaField;

        private float areaPerNetAreaField;

        private float shareOfTotalAreaField;

        private float uValueField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area
        {
            get
            {
                return this.areaField;
            }
            set
            {
                this.areaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaPerNetArea
        {
            get
            {
                return this.areaPerNetAreaField;
            }
            set
            {
                this.areaPerNetAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfTotalArea
        {
            get
            {
                return this.shareOfTotalAreaField;
            }
            set
            {
                this.shareOfTotalAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float UValue
        {
            get
            {
                return this.uValueField;
            }
            set
            {
                this.uValueField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TransparentElements : ElementCollectionBase
    {
        private System.Collections.Generic.List<TransparentElement> listOfElementsField;

        public TransparentElements()
        {
            this.listOfElementsField = new System.Collections.Generic.List<TransparentElement>();
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Element", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<TransparentElement> ListOfElements
        {
            get
            {
                return this.listOfElementsField;
            }
            set
            {
                this.listOfElementsField = value;
            }
        }
    }
}
