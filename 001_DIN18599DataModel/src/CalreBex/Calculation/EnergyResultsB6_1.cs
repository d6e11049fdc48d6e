/*
 * Supports collecting energy results for an LCA result set. One helper finds or appends the
 * final-energy entry for an energy source. Four helpers map a room usage profile name to a users
 * factor, one each for Daynighttime, Nighttime, Evening and Morning. All five are private and
 * match names exactly, so a profile name that is spelled or cased differently falls to the default
 * branch.
 */
using DIN18599DataModel;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P1Navigator;

namespace CalreBex.Calculation
{
  public class EnergyResultsB6_1
  {
    public EnergyResultsB6_1()
    {
    }
    /// <summary>
    /// Searches OtherEnergySourcesByEnergyCarrier_HI in order and returns the first entry whose
    /// strEnergySourceID equals the summary's. If none matches, it builds a new entry from the
    /// summary's ID, name, conversion factor, ff_HS_HI and CO2 values.
    /// </summary>
    private ResultsEnEVEnergySummaryFinalEnergy GetEnergySource(ResultSetLCA pResultSetLCA, P1EnergySummary pP1EnergySummary)
    {
      foreach (ResultsEnEVEnergySummaryFinalEnergy other in pResultSetLCA.OtherEnergySourcesByEnergyCarrier_HI)
      {
        if (other.strEnergySourceID == pP1EnergySummary.strEnergySourceID)
          return other;
      }
      ResultsEnEVEnergySummaryFinalEnergy finalEnergy = new ResultsEnEVEnergySummaryFinalEnergy();
      finalEnergy.strEnergySourceID = pP1EnergySummary.strEnergySourceID;
      finalEnergy.strEnergySourceName = pP1EnergySummary.strEnergySourceName;
      finalEnergy.fConversionFactor = pP1EnergySummary.fConversionFactor;
      finalEnergy.ff_HS_HI = pP1EnergySummary.ff_HS_HI;
      finalEnergy.fCO2 = pP1EnergySummary.fCO2;
      // Appending changes the caller's result set, so a later call with the same ID returns this
      // same entry instead of creating a second one.
      pResultSetLCA.OtherEnergySourcesByEnergyCarrier_HI.Add(finalEnergy);
      return finalEnergy;
    }
    /// <summary>
    /// Returns 0.5 for the three office profiles and the school classroom, and 1 for the ten listed
    /// profiles from meeting room to fitness room. Every other name gives 0, including null, which
    /// a string switch sends to default.
    /// </summary>
    private float GetNumberOfUsersForMaximumUsers_Daynighttime(string pRoomName)
    {
      switch (pRoomName)
      {
        case "u01_Single_Office":
        case "u02_office_small":
        case "u03_office_big":
        case "u08_classroom_school":
          return 0.5f;
        case "u04_meeting_room":
        case "u09_auditorium":
        case "u12_canteen":
        case "u13_restaurant":
        case "u14_kitchen_in_nonresidental_buildings":
        case "u15_kitchen_prearrangement_storage":
        case "u16_toilet_sanitary_facilities":
        case "u21_computer_centre":
        case "u31_sports_hall":
        case "u35_FitnessRoom":
          return 1f;
        default:
          return 0f;
      }
    }
    /// <summary>
    /// Only the auditorium, computer centre and fitness room profiles give 1; any other name gives
    /// 0.
    /// </summary>
    private float GetNumberOfUsersForMaximumUsers_Nighttime(string pRoomName)
    {
      if (pRoomName == "u09_auditorium" || pRoomName == "u21_computer_centre" || pRoomName == "u35_FitnessRoom")
        return 1f;
      return 0.0f;
    }
    /// <summary>
    /// Each listed case and the default return 1, so the result is 1 for every input.
    /// </summary>
    private float GetNumberOfUsersForMaximumUsers_Evening(string pRoomName)
    {
      switch (pRoomName)
      {
        case "u01_Single_Office":
        case "u02_office_small":
        case "u03_office_big":
        case "u04_meeting_room":
        case "u08_classroom_school":
        case "u09_auditorium":
        case "u12_canteen":
        case "u13_restaurant":
        case "u14_kitchen_in_nonresidental_buildings":
        case "u15_kitchen_prearrangement_storage":
        case "u16_toilet_sanitary_facilities":
        case "u17_miscellaneous_lounge":
        case "u18_auxiliary_spaces":
        case "u19_circulation_area":
        case "u20_storage_plant_archive":
        case "u21_computer_centre":
        case "u27_exhibition_room_museum":
        case "u28_library_reading_room":
        case "u29_library_freehand":
        case "u30_library_repository":
        case "u31_sports_hall":
        case "u35_FitnessRoom":
          return 1f;
        default:
          return 1f;
      }
    }
    /// <summary>
    /// As with the evening lookup, every branch returns 1 whatever the name.
    /// </summary>
    private float GetNumberOfUsersForMaximumUsers_Morning(string pRoomName)
    {
      switch (pRoomName)
      {
        case "u01_Single_Office":
        case "u02_office_small":
        case "u03_office_big":
        case "u04_meeting_room":
        case "u08_classroom_school":
        case "u09_auditorium":
        case "u12_canteen":
        case "u13_restaurant":
        case "u14_kitchen_in_nonresidental_buildings":
        case "u15_kitchen_prearrangement_storage":
        case "u16_toilet_sanitary_facilities":
        case "u17_miscellaneous_lounge":
        case "u18_auxiliary_spaces":
        case "u19_circulation_area":
        case "u20_storage_plant_archive":
        case "u21_computer_centre":
        case "u27_exhibition_room_museum":
        case "u28_library_reading_room":
        case "u29_library_freehand":
        case "u30_library_repository":
        case "u31_sports_hall":
        case "u35_FitnessRoom":
          return 1f;
        default:
          return 1f;
      }
    }
  }
}
