/*
 * Merges an additional operation's daily window into a system's window, which is passed by ref and
 * updated in place. The system total grows to cover the additional total and the widened
 * start-to-end span. Any total above 23.9 hours becomes the full day, 0 to 24.
 */
using System.Security.Permissions;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Utilities
{
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
    public class UtilitiesOperatingTime
	{

		public static void EvaluateOperatingTimes(float pStartOfAdditionalOperation, float pEndOfAdditionalOperation, 
													float pTotalOperatingTimeOfAdditionalOperation, 
													 ref float pStartOfOperationOfASystem, ref float pEndOfOperationOfASystem,
													ref float pTotalOperatingTimeOfASystem)
		{
			if (pTotalOperatingTimeOfASystem < pTotalOperatingTimeOfAdditionalOperation)
			{
				pTotalOperatingTimeOfASystem = pTotalOperatingTimeOfAdditionalOperation;
			}
			if (pTotalOperatingTimeOfASystem > 23.9)
			{
				pStartOfOperationOfASystem = 0.0f;
				pEndOfOperationOfASystem = 24.0f;
				pTotalOperatingTimeOfASystem = 24.0f;
				return;
			}

			// A start and end that sum to less than 0.1 mark an unset window, but the total raised
			// above is kept. Example: a system at 8 to 18 with total 10, merged with an additional
			// window of 6 to 20 with total 5, becomes 6 to 20 with total 14.
			if (pStartOfAdditionalOperation + pEndOfAdditionalOperation < 0.1f)
				return;

			if (pStartOfAdditionalOperation < pStartOfOperationOfASystem)
				pStartOfOperationOfASystem = pStartOfAdditionalOperation;

			if (pEndOfAdditionalOperation > pEndOfOperationOfASystem)
				pEndOfOperationOfASystem = pEndOfAdditionalOperation;

			if (pEndOfOperationOfASystem - pStartOfOperationOfASystem > pTotalOperatingTimeOfASystem)
			{
				pTotalOperatingTimeOfASystem = pEndOfOperationOfASystem - pStartOfOperationOfASystem;
			}
		}
	}
}
