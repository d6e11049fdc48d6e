using System.Collections.Generic;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using static DIN18599DataModel.DIN18599Enumerations.P10Enums;

namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{
    /// <summary>
    /// Methodenparameter fuer P10 nach dem DIN 18599 2011 Standard.
    /// </summary>
    public class P10MethodParameters2011 : P10MethodParameters
    {

        public P10MethodParameters2011(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }



        /// <summary>
        /// Falls IDs fuer Standard-Benutzerprofile, die in zwei Standarden eingefuehrt wurden, ersetze diese mit neuen IDs
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal override void UpdateReferencesUserProfiles(DIN18599Building pBuilding)
        {
            // hole alle Bnutzerprofile-IDs, die in pBuilding.UserProfiles existieren
            Dictionary<string, int> _d_oldUserProfileIDs = new Dictionary<string, int>();
            string _currentID = "";
            P10UserProfile _refUserProf;


            //-- erstelle die Liste der ersetzenden Nutzerprofile -------------
            foreach (P10UserProfile _pUP in pBuilding.UserProfiles.Values)
            {
                if (_pUP.bIsStandardProfile)
                {
                    // Standard profiles are keyed by the replacement ID; reference counts are kept
                    // per ID so the new profiles inherit them, and only the first count is kept
                    // for duplicates.
                    _currentID = CheckForUserProfileIDsToBeReplaced(_pUP.strObjectID);
                    if (_d_oldUserProfileIDs.ContainsKey(_currentID) == false)
                    {
                        _d_oldUserProfileIDs.Add(_currentID, _pUP.iReferenceCount);
                    }
                    _pUP.iReferenceCount = 0;
                }
            }
            //-- lösche die alten Nutzerprofile-IDs
            foreach (string _s in _d_oldUserProfileIDs.Keys)
            {
                // The old profiles are deleted before the new standard profiles are added under
                // the same IDs, so an ID never exists twice.
                pBuilding.DeleteUserProfile(_s);
            }


            //-- erstelle die neuen Nutzerprofile
            _refUserProf = null;
            foreach (string _s in _d_oldUserProfileIDs.Keys)
            {
                _refUserProf = GetStandardUserProfile(_s);
                pBuilding.AddUserProfile(_refUserProf);
                _refUserProf.iReferenceCount = _d_oldUserProfileIDs[_s];
            }


            //--  prüfe ob es in allen Zonen des Geb. und in allen darunter liegenden Objekten die Refernezen auf Benutzerpr. aktualisiert sind ---
            foreach (P0Zone currentZone in pBuilding.Zones.Values)
            {
                // Assigning the replacement ID runs the property setter again and binds the zone
                // to the newly added profile object.
                currentZone.BoundaryCondition.strUserProfileID = CheckForUserProfileIDsToBeReplaced(currentZone.BoundaryCondition.strUserProfileID);
                // beruecksichtige auch referenzen auf Benutzerprofile bei Beleuchtungszonen
                foreach (DIN18599DataModel.P4Lighting.P4LightingDomain d in currentZone.LightingDomains.Values)
                {
                    // Lighting domains hold their own profile reference and are rebound by ID;
                    // domains whose ID is not found keep their old profile.
                    _refUserProf = pBuilding.GetUserProfile(d.strIDUserProfile);
                    if (_refUserProf != null)
                    {
                        d.SetUserProfile(_refUserProf);
                    }
                }
            }

        }


        /// <summary>
        /// Stell die verfuegbarkeit von IDs fuer Standard-Benutzerprofile, heraus, die in zwei Standarden eingefuehrt wurden
        /// </summary>
        /// <param name="pProfID"></param>
        /// <returns></returns>
        private bool NeedsToChangeStandardUserProfileToCurrent(string pProfID)
        {
            // The ID list is matched exactly, including case; any other ID returns false.
            switch (pProfID)
            {
                case "u01_Single_Office":
                case "dhw00_NoDemand":
                case "dhw12_Barracks":
                case "dhw01_OfficeBuilding":
                case "dhw02_Bedroom_Hospital":
                case "dhw03_School_without_showers":
                case "dhw04_School_with_showers":
                case "dhw05_Retail_store":
                case "dhw07_Hotel_Simple":
                case "dhw09_Hotel_Deluxe":
                case "dhw06_Workshop_Assembly_Production":
                case "dhw08_Hotel_Mid":
                case "dhw10_Canteen_Restaurant":
                case "dhw11_Asylum":
                case "dhw16_Barber":
                case "dhw13_Sports_facilities_with_showers":
                case "dhw14_Kitchen_Canteen":
                case "dhw15_Backery":
                case "dhw18_Laundry":
                case "dhw19_Brewery":
                case "dhw17_Butchers_shop_with_production":
                case "dhw20_Dairy":

                    return true;
                default:
                    return false;
            }
        }
    }
}
