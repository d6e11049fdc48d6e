namespace DIN18599DataModel.DIN18599Enumerations
{
	public partial class P0Enums
	{
		/// <summary>
		/// Values for pEventWasTriggeredBy of events on a zone's data (passed as short, so constants, not an enum).
		/// </summary>
		public static class ErrorObject
		{
			public const short P2ZoneVentilation = 5;
			public const short P0ZoneProperties = 25;
		}
	}
}
