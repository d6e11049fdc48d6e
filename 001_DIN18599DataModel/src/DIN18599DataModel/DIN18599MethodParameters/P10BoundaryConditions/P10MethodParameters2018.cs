/*
 * Replaces a building's standard user profiles with the profiles GetStandardUserProfile supplies,
 * then repoints zones and lighting domains to them. UpdateReferencesUserProfiles works in a fixed
 * order. It first records each standard profile's reference count under the ID returned by
 * CheckForUserProfileIDsToBeReplaced. It then deletes those IDs from the building, and then adds
 * the fetched profiles with the saved counts. Zone boundary conditions and lighting domains are
 * updated last, so their lookups find the profiles added just before.
 */
using DIN18599DataModel.P0GeneralModel;
using System.Collections.Generic;


namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{
    /// <summary>
    /// Methodparamters for P10 Boundary Conditions accroding to the version 2018.
    /// Contains the method to expand the internal conditions.
    /// </summary>
    public class P10MethodParameters2018 : P10MethodParameters
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        public P10MethodParameters2018(BeldeRen.AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
        }

        protected internal override void UpdateReferencesUserProfiles(DIN18599Building pBuilding)
        {
            // handling to exchange external users profiles with 2018-user profiles (internal)

            Dictionary<string, int> DictExternalUserProfilesToBeExchanged = new Dictionary<string, int>();

            string strTmpID = "";

            // Only profiles with bIsStandardProfile set are touched; all others keep their objects
            // and counts.
            foreach (P10UserProfile UserProfile in pBuilding.UserProfiles.Values)
            {
                if (UserProfile.bIsStandardProfile == true)
                {
                    strTmpID = CheckForUserProfileIDsToBeReplaced(UserProfile.strObjectID);
                    // When two standard profiles map to the same ID, only the first one's count is
                    // kept. For example, counts 3 and 2 both mapped to X store X→3, and the new X
                    // later gets 3.
                    if (DictExternalUserProfilesToBeExchanged.ContainsKey(strTmpID) == false)
                        DictExternalUserProfilesToBeExchanged.Add(strTmpID, UserProfile.iReferenceCount);

                    // The old object's count is cleared here; the value carried over to the
                    // replacement is the one saved in the dictionary.
                    UserProfile.iReferenceCount = 0;
                }
            }
            // Deletion runs after the loop over UserProfiles.Values, so that collection is not
            // changed while it is enumerated; it removes the mapped IDs, which need not equal the
            // original profiles' IDs.
            foreach (string strID in DictExternalUserProfilesToBeExchanged.Keys)
            {
                pBuilding.DeleteUserProfile(strID);
            }

            P10UserProfile NewUserProfile = null;
            foreach (string strID in DictExternalUserProfilesToBeExchanged.Keys)
            {
                // Each recorded ID gets a fresh standard profile, added to the building before its
                // count is restored.
                NewUserProfile = GetStandardUserProfile(strID);
                pBuilding.AddUserProfile(NewUserProfile);
                // The count is set after AddUserProfile, so it overrides whatever count the added
                // profile carries at that point.
                NewUserProfile.iReferenceCount = DictExternalUserProfilesToBeExchanged[strID];
            }

            // handling to exchange external internal conditions with 2018-internal conditions (internal)

            foreach (P0Zone P0Zone in pBuilding.Zones.Values)
            {
                // The zone's profile ID goes through the same mapping, so it names the ID that was
                // re-added above.
                P0Zone.BoundaryCondition.strUserProfileID = CheckForUserProfileIDsToBeReplaced(P0Zone.BoundaryCondition.strUserProfileID);

                foreach (DIN18599DataModel.P4Lighting.P4LightingDomain LightingDomain in P0Zone.LightingDomains.Values)
                {
                    // Each lighting domain is looked up by its stored profile ID; a domain whose
                    // ID is not found in the building keeps its current profile.
                    NewUserProfile = pBuilding.GetUserProfile(LightingDomain.strIDUserProfile);
                    if (NewUserProfile != null) LightingDomain.SetUserProfile(NewUserProfile);
                }
            }

        } // void UpdateReferencesUserProfiles(DIN18599Building pBuilding)

        /*********************************
         * Helper
         *********************************/

        private bool bIsDHW2018StandardUserProfile(string pUserProfileID)
        {
            // Returns true only for an exact, case-sensitive match with u01_Single_Office or one
            // of the dhw00 to dhw20 IDs; any other string, including null, reaches default and
            // yields false.
            switch (pUserProfileID)
            {
                case "u01_Single_Office":
                    return true;
                // DHW
                case "dhw00_NoDemand":
                    return true;
                case "dhw12_Barracks":
                    return true;
                case "dhw01_OfficeBuilding":
                    return true;
                case "dhw02_Bedroom_Hospital":
                    return true;
                case "dhw03_School_without_showers":
                    return true;
                case "dhw04_School_with_showers":
                    return true;
                case "dhw05_Retail_store":
                    return true;
                case "dhw07_Hotel_Simple":
                    return true;
                case "dhw09_Hotel_Deluxe":
                    return true;
                case "dhw06_Workshop_Assembly_Production":
                    return true;
                case "dhw08_Hotel_Mid":
                    return true;
                case "dhw10_Canteen_Restaurant":
                    return true;
                case "dhw11_Asylum":
                    return true;
                case "dhw16_Barber":
                    return true;
                case "dhw13_Sports_facilities_with_showers":
                    return true;
                case "dhw14_Kitchen_Canteen":
                    return true;
                case "dhw15_Backery":
                    return true;
                case "dhw18_Laundry":
                    return true;
                case "dhw19_Brewery":
                    return true;
                case "dhw17_Butchers_shop_with_production":
                    return true;
                case "dhw20_Dairy":
                    return true;
                default:
                    break;
            }

            return false;

        } // private bool bIsDHW2018StandardUserProfile(string pUserProfileID)

    } // class P10MethodParameters2018 : P10MethodParameters

} // namespace DIN18599DataModel.DIN18599MethodParameters
