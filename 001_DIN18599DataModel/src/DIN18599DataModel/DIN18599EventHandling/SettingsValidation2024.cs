/*
 * Holds eight COM-visible boolean switches grouped by part, each a property that passes straight
 * through to a private backing field with no checks or side effects. A new instance starts with
 * every switch on except Part1_AdditionalElectricalEnergy, which starts off.
 */
namespace DIN18599DataModel.DIN18599EventHandling
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class SettingsValidation2024
    {
        /// <summary>
        /// This property is written with a block body but behaves exactly like the one-line
        /// properties below.
        /// </summary>
        public bool Part1_AdditionalElectricalEnergy
        {
            get => Part1_AdditionalElectricalEnergy1;
            set => Part1_AdditionalElectricalEnergy1 = value;
        }

        public bool Part1_UseConversionFactorsOfGEG { get => Part1_UseConversionFactorsOfGEG1; set => Part1_UseConversionFactorsOfGEG1 = value; }
        public bool Part2_ConsiderPartialHeating { get => Part2_ConsiderPartialHeating1; set => Part2_ConsiderPartialHeating1 = value; }
        public bool Part2_ConsiderFXFactors { get => Part2_ConsiderFXFactors1; set => Part2_ConsiderFXFactors1 = value; }
        public bool Part2_ConsiderFNeig { get => Part2_ConsiderFNeig1; set => Part2_ConsiderFNeig1 = value; }
        public bool Part5_Consider_Emissions { get => Part5_Consider_Emissions1; set => Part5_Consider_Emissions1 = value; }
        public bool Part5_Consider_Distributions { get => Part5_Consider_Distributions1; set => Part5_Consider_Distributions1 = value; }
        public bool Part5_Consider_Heatpumps { get => Part5_Consider_Heatpumps1; set => Part5_Consider_Heatpumps1 = value; }

        /// <summary>
        /// These initializers are the only defaults, and nothing in the class resets them after
        /// construction. Changing a default here therefore changes the starting state of every new
        /// settings object.
        /// </summary>
        private bool Part1_AdditionalElectricalEnergy1 = false;
        private bool Part1_UseConversionFactorsOfGEG1 = true;
        private bool Part2_ConsiderPartialHeating1 = true;
        private bool Part2_ConsiderFXFactors1 = true;
        private bool Part2_ConsiderFNeig1 = true;

        private bool Part5_Consider_Emissions1 = true;
        private bool Part5_Consider_Distributions1 = true;
        private bool Part5_Consider_Heatpumps1 = true;
    }
}
