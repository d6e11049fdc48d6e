/*
 * Estimates electrical energy for auxiliary building systems from LCA input. Elevators are looked
 * up in sixteen fixed tables, while low-voltage systems and video surveillance use area-based
 * factors. CalculateElectricalEnergyDemandB6_2 is the aggregate entry point: it calls the three
 * per-system methods and adds their results into one float. No method writes the tables or any
 * other field, so one instance can serve repeated calls.
 */
using DIN18599DataModel.LCA;

namespace CalreBex.Calculation
{
  public class EnergyResultsB6_2
  {
    /// <summary>
    /// Each elevator table holds five values, one per usage category, indexed by (int)enumCategory
    /// - 1. The sixteen tables cover efficiency class A to D, times low or high nominal load, times
    /// low or high velocity. Within every table the values rise from the first entry to the last.
    /// </summary>
    private float[] ElevatorClassALowNominalLoadLowVelocity = new float[5]
    {
      527f,
      661f,
      1106f,
      1774f,
      3110f
    };
    private float[] ElevatorClassALowNominalLoadHighVelocity = new float[5]
    {
      583f,
      800f,
      1523f,
      2608f,
      4779f
    };
    private float[] ElevatorClassAHighNominalLoadLowVelocity = new float[5]
    {
      670f,
      1018f,
      2177f,
      3915f,
      7393f
    };
    private float[] ElevatorClassAHighNominalLoadHighVelocity = new float[5]
    {
      811f,
      1371f,
      3236f,
      6035f,
      11631f
    };
    /// <summary>
    /// Class B tables start above their class A counterparts; for low load and low velocity, for
    /// example, the first entry is 1008 against 527.
    /// </summary>
    private float[] ElevatorClassBLowNominalLoadLowVelocity = new float[5]
    {
      1008f,
      1205f,
      1864f,
      2853f,
      4829f
    };
    private float[] ElevatorClassBLowNominalLoadHighVelocity = new float[5]
    {
      1091f,
      1414f,
      2490f,
      4104f,
      7333f
    };
    private float[] ElevatorClassBHighNominalLoadLowVelocity = new float[5]
    {
      1222f,
      1741f,
      3470f,
      6065f,
      11253f
    };
    private float[] ElevatorClassBHighNominalLoadHighVelocity = new float[5]
    {
      1434f,
      2271f,
      5060f,
      9243f,
      17611f
    };
    private float[] ElevatorClassCLowNominalLoadLowVelocity = new float[5]
    {
      1946f,
      2237f,
      3207f,
      4662f,
      7572f
    };
    private float[] ElevatorClassCLowNominalLoadHighVelocity = new float[5]
    {
      2071f,
      2550f,
      4146f,
      6540f,
      11327f
    };
    private float[] ElevatorClassCHighNominalLoadLowVelocity = new float[5]
    {
      2267f,
      3040f,
      5616f,
      9480f,
      17208f
    };
    private float[] ElevatorClassCHighNominalLoadHighVelocity = new float[5]
    {
      2585f,
      3835f,
      8000f,
      14248f,
      26745f
    };
    private float[] ElevatorClassDLowNominalLoadLowVelocity = new float[5]
    {
      3788f,
      4213f,
      5632f,
      7760f,
      12015f
    };
    private float[] ElevatorClassDLowNominalLoadHighVelocity = new float[5]
    {
      3975f,
      4683f,
      7040f,
      10576f,
      17648f
    };
    private float[] ElevatorClassDHighNominalLoadLowVelocity = new float[5]
    {
      4270f,
      5418f,
      9245f,
      14987f,
      26469f
    };
    private float[] ElevatorClassDHighNominalLoadHighVelocity = new float[5]
    {
      4746f,
      6610f,
      12821f,
      22139f,
      40774f
    };
    /// <summary>
    /// A negative area yields 0. Above 1000 the factor is 0.7, otherwise 0.95, and exactly 1000
    /// uses 0.95. Because the factor drops at the threshold, 1000 gives 950 while 1001 gives 700.7.
    /// A NaN area fails both comparisons and returns NaN.
    /// </summary>
    public float CalculateElectricalEnergyDemandLowVoltageSystems(float pArea_nrf)
    {
      float electricalEnergyDemand;
      if (pArea_nrf < 0.0)
        electricalEnergyDemand = 0.0f;
      else if (pArea_nrf > 1000.0)
      {
        electricalEnergyDemand = 0.7f * pArea_nrf;
      }
      else
      {
        electricalEnergyDemand = 0.95f * pArea_nrf;
      }
      return electricalEnergyDemand;
    }
    /// <summary>
    /// Linear in the surveilled area with factor 0.6 and no clamping: 500 gives 300, and a negative
    /// area gives a negative result.
    /// </summary>
    public float CalculateElectricalEnergyDemandSurveillanceSystems(float pSurveilledArea)
    {
      return 0.6f * pSurveilledArea;
    }
    /// <summary>
    /// Returns 0 when any of efficiency class, nominal load, velocity or category is NotSet.
    /// Otherwise it picks one of the sixteen tables from class, load and velocity and reads the
    /// entry at category minus 1. For example, class A, low load, high velocity, category 2 reads
    /// index 1, which is 800. The category must convert to 1 through 5, or the array access throws
    /// IndexOutOfRangeException.
    /// </summary>
    public float CalculateElectricalEnergyDemandElevators(LCAElevator elevatorSpec)
    {
      if (elevatorSpec.enumEfficiencyClass == LCAEnums.EfficiencyClass.NotSet || elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.NotSet || (elevatorSpec.enumVelocity == LCAEnums.Velocity.NotSet || elevatorSpec.enumCategory == LCAEnums.CategoryElevatorUsage.NotSet))
        return 0.0f;
      float electricalEnergyDemand = 0.0f;
      // A class, load or velocity value other than those tested matches no branch and leaves the
      // result at 0.
      switch (elevatorSpec.enumEfficiencyClass)
      {
        case LCAEnums.EfficiencyClass.A:
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassALowNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassALowNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassAHighNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassAHighNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          break;
        case LCAEnums.EfficiencyClass.B:
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassBLowNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassBLowNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassBHighNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassBHighNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          break;
        case LCAEnums.EfficiencyClass.C:
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassCLowNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassCLowNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassCHighNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassCHighNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          break;
        case LCAEnums.EfficiencyClass.D:
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassDLowNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassDLowNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          if (elevatorSpec.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
          {
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.LowVelocity)
              electricalEnergyDemand = this.ElevatorClassDHighNominalLoadLowVelocity[(int) elevatorSpec.enumCategory - 1];
            if (elevatorSpec.enumVelocity == LCAEnums.Velocity.HighVelocity)
              electricalEnergyDemand = this.ElevatorClassDHighNominalLoadHighVelocity[(int) elevatorSpec.enumCategory - 1];
          }
          break;
      }
      return electricalEnergyDemand;
    }
    /// <summary>
    /// First adds the demand of every elevator. It then adds the low-voltage demand once per entry
    /// in StairsOilTanks_Etc, each time computed from fArea_nrf alone rather than from the entry.
    /// Finally it adds the surveillance demand once. For example, two entries with fArea_nrf 500
    /// and a surveilled area of 100 add 2 × 475 + 60 = 1010 on top of the elevators. With both
    /// lists empty, only the surveillance term remains.
    /// </summary>
    public float CalculateElectricalEnergyDemandB6_2(AdditionalInputLCA theAdditionalInputLCA)
    {
      float electricalEnergyDemandB6_2 = 0.0f;
      foreach (LCAElevator elevator in theAdditionalInputLCA.Elevators)
        electricalEnergyDemandB6_2 += this.CalculateElectricalEnergyDemandElevators(elevator);
      foreach (LCACalculationData other in theAdditionalInputLCA.StairsOilTanks_Etc)
        electricalEnergyDemandB6_2 += this.CalculateElectricalEnergyDemandLowVoltageSystems(theAdditionalInputLCA.fArea_nrf);
      return electricalEnergyDemandB6_2 + this.CalculateElectricalEnergyDemandSurveillanceSystems(theAdditionalInputLCA.fVideoSurveilleidArea);
    }
  }
}
