/*
 * Tracks an iteration count and four per-step float arrays, two of which the Add methods
 * accumulate net heating and cooling energy into by step index; Reset decides how many steps the
 * arrays can hold.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1CalculationStatus
	{
		public short m_sNumberOfIterations;
        /// <summary>
        /// Default capacity is ten steps, the same length Reset() restores.
        /// </summary>
        private float[] m_fQ_h_b_stepwise = new float[10];
        private float[] m_fDeltaQ_h_b_stepwise = new float[10];
        private float[] m_fQ_c_b_stepwise = new float[10];
        private float[] m_fDeltaQ_c_b_stepwise = new float[10];

		public P1CalculationStatus()
		{}

        /// <summary>number of iterations until the DeltaQ0zulHeiz00skrterion is fulfilled</summary>
        public short sNumberOfIterations
        {
            get { return m_sNumberOfIterations; }
            set { m_sNumberOfIterations = value; }
        }

        public float[] fQ_h_b_stepwise
        {
            get { return m_fQ_h_b_stepwise; }
            set { m_fQ_h_b_stepwise = value; }
        }
        public float[] fDeltaQ_h_b_stepwise
        {
            get { return m_fDeltaQ_h_b_stepwise; }
            set { m_fDeltaQ_h_b_stepwise = value; }
        }

        public float[] fQ_c_b_stepwise
        {
            get { return m_fQ_c_b_stepwise; }
            set { m_fQ_c_b_stepwise = value; }
        }
        public float[] fDeltaQ_c_b_stepwise
        {
            get { return m_fDeltaQ_c_b_stepwise; }
            set { m_fDeltaQ_c_b_stepwise = value; }
        }
        /// <summary>
        /// Negative steps are ignored. A step at or beyond the array length throws
        /// IndexOutOfRangeException, so Reset(pMaxNumberOfSteps) must size the arrays for every
        /// step used. Repeated calls for one step add up.
        /// </summary>
        public void AddToNetEnergyHeatingForIterationStep(int pIterationStep, float pNetEnergy)
        {
            if (pIterationStep < 0)
                return;

            fQ_h_b_stepwise[pIterationStep] += pNetEnergy;
        }

        public void AddToNetEnergyCoolingForIterationStep(int pIterationStep, float pNetEnergy)
        {
            if (pIterationStep < 0)
                return;

            fQ_c_b_stepwise[pIterationStep] += pNetEnergy;
        }

        /// <summary>
        /// Replaces the arrays with new ones instead of clearing them, so arrays fetched earlier
        /// through the properties keep their old contents.
        /// </summary>
        public void Reset()
        {
            m_sNumberOfIterations = 0;
            m_fQ_h_b_stepwise = new float[10];
            m_fDeltaQ_h_b_stepwise = new float[10];
            m_fQ_c_b_stepwise = new float[10];
            m_fDeltaQ_c_b_stepwise = new float[10];
        }

        public void Reset(int pMaxNumberOfSteps)
        {
            m_sNumberOfIterations = 0;
            // A zero length is raised to one so the arrays are never empty; a negative value makes
            // the array creation throw OverflowException.
            if (pMaxNumberOfSteps == 0)
                pMaxNumberOfSteps = 1;

            m_fQ_h_b_stepwise = new float[pMaxNumberOfSteps];
            m_fDeltaQ_h_b_stepwise = new float[pMaxNumberOfSteps];
            m_fQ_c_b_stepwise = new float[pMaxNumberOfSteps];
            m_fDeltaQ_c_b_stepwise = new float[pMaxNumberOfSteps];
        }
	}
}
