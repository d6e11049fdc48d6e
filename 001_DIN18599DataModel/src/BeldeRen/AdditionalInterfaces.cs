using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.EnEV09;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;
using DIN18599DataModel.DIN18599MethodParameters.P4Lighting;
using DIN18599DataModel.DIN18599MethodParameters.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599MethodParameters.P6Ventilation;
using DIN18599DataModel.DIN18599MethodParameters.P7Cooling;
using DIN18599DataModel.DIN18599MethodParameters.P9Generation;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.SimplifiedDistribution;

namespace BeldeRen
{
    /// <summary>
    /// The set of shared services of one kernel: events, IO, the method parameters of all parts
    /// and the distribution of construction elements. The kernel fills it in its constructor
    /// (MethodParameters fills the part parameters) and hands the same instance to every
    /// calculator and to every building it creates, so replacing a member here (for example the
    /// event handler) takes effect everywhere.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class AdditionalInterfaces
    {
        public EventHandling theEvents;
        public IO theIIO;
        public MethodParameters theMethodParameters;
        public DistributeCEsFromBuildingToZone theDistributionOfCEsFromBuildingToZone;

        public P1MethodParameters theP1MethodParameters;
        public P2MethodParameters theP2MethodParameters;
        public P3MethodParameters theP3MethodParameters;
        public P4MethodParameters theP4MethodParameters;
        public P58MethodParameters theP58MethodParameters;
        public P6MethodParameters theP6MethodParameters;
        public P7MethodParameters theP7MethodParameters;
        public P9MethodParameters theP9MethodParameters;
        public P10MethodParameters theP10MethodParameters;
        public EnEV09MethodParameters theEnEV09MethodParameters;

        /// <summary>
        /// pEventWasTriggeredBy values of events raised through these interfaces.
        /// </summary>
        public enum ErrorEvent : short
        {
            /// <summary>a case the method parameters do not provide (as "NotImplementedYet")</summary>
            pshNotImplementedException = 0,
        }
    }
}
