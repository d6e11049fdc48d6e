using System;
using System.Collections.Generic;
using BeldeRen;

using static DIN18599DataModel.DIN18599Enumerations.P10Enums;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P0GeneralModel;

namespace VelteVo.MethodParameters2025.P10BoundaryConditions
{
    /// <summary>
    /// Inhaltsverzeichnis der Klasse P10MethodParameters2025
    ///
    /// protected internal override void UpdateReferencesUserProfiles(DIN18599Building pBuilding)
    ///
    /// private System.Boolean CheckIfIsStandardUserProfile(System.String pProfileID)
    /// </summary>
    /// 
    #region Docu of Class P10MethodParameters
    /// ****************************************************************************************
    /// <include file='EvdaNia_doc.xml' path='EvdaNia/members[@name="P10MethodParameters 2025"]/ClassDocu/*' />
    /// ----------------------------------------------------------------------------------------
    #endregion Docu of Class P10MethodParameters

    public class P10MethodParameters2025 : P10MethodParameters
    {
        /// <summary>
        /// Constructor of class P10MethodParameters.
        /// </summary>
        /// <param name="pAdditionalInterfaces">the AdditionalInterfaces object</param>
        public P10MethodParameters2025( AdditionalInterfaces pAdditionalInterfaces )
            : base( pAdditionalInterfaces )
        {
        }

        /// <summary>
        /// This method updates the reference counts for standard user profiles in a DIN 18599 building.
        /// It deletes standard user profiles that are no longer referenced and adds the required ones,
        /// while preserving non-standard user profiles.Finally, it updates the references of all zones
        /// to point to the appropriate user profiles in the lighting domains.
        /// </summary>
        /// <param name="pBuilding">The DIN 18599 building object to update.</param>
        protected internal override void UpdateReferencesUserProfiles( DIN18599Building pBuilding )
        {
            // Create a dictionary to hold the standard user profiles and their initial reference counts
            Dictionary<string, int> theReferencesForStandardUserProfiles = new Dictionary<string, int>();
            // Create a string for the user profile id
            string lProfileID = "";
            // Loop through the user profiles in the building
            foreach( P10UserProfile lUserProfile in pBuilding.UserProfiles.Values )
            {
                // Check for standard user profiles
                if( lUserProfile.bIsStandardProfile )
                {
                    // Get the user profile id
                    lProfileID = this.CheckForUserProfileIDsToBeReplaced(lUserProfile.strObjectID);
                    // Store the user profile reference count in the dictionary
                    if( !theReferencesForStandardUserProfiles.ContainsKey( lProfileID ) )
                    {
                        // Only the first occurrence per replaced ID keeps its count; a later
                        // profile that maps to the same ID is not added again, but its own count
                        // is still reset to zero below.
                        theReferencesForStandardUserProfiles.Add( lProfileID, lUserProfile.iReferenceCount );
                    }
                    // Reset the user profile reference count
                    lUserProfile.iReferenceCount = 0;
                }
            }

            // Delete all standard user profiles
            foreach( String lProcProfileKey in theReferencesForStandardUserProfiles.Keys )
            {
                // Runs over the collected keys, which are IDs after
                // CheckForUserProfileIDsToBeReplaced, so a profile stored under an old ID that
                // maps to a new one is deleted by the new ID.
                pBuilding.DeleteUserProfile( lProcProfileKey );
            }

            // Now add all standard user profiles that are required
            P10UserProfile lTempProf = null;
            // Deletion and re-adding are two separate loops, so every stale standard profile is
            // gone before any fresh copy is added and no key is held twice during the swap.
            foreach( string lProcProfileKey in theReferencesForStandardUserProfiles.Keys )
            { 
                // Each standard profile is rebuilt from the method parameters instead of kept from
                // the building, so edits made to a stored copy do not survive this method.
                lTempProf = GetStandardUserProfile( lProcProfileKey );
                pBuilding.AddUserProfile( lTempProf );
                // The count captured before deletion goes onto the fresh object after it has been
                // added, so references counted earlier are not lost.
                lTempProf.iReferenceCount = theReferencesForStandardUserProfiles[lProcProfileKey];
            }

            // Update the references to the zones
            foreach( P0Zone lZone in pBuilding.Zones.Values )
            {
                // Give user profile for internal conditions in zone
                lZone.BoundaryCondition.strUserProfileID = this.CheckForUserProfileIDsToBeReplaced( lZone.BoundaryCondition.strUserProfileID );
                // Insert user profiles for lighting demand in each lighting domain
                foreach( DIN18599DataModel.P4Lighting.P4LightingDomain lLDomain in lZone.LightingDomains.Values )
                {
                    // Domains whose profile ID is not in the building keep their current profile
                    // object; only IDs that resolve get relinked.
                    lTempProf = pBuilding.GetUserProfile( lLDomain.strIDUserProfile );
                    if( lTempProf != null )
                    {
                        // Relinking is needed because the domains may still hold the profile
                        // objects deleted above, not the fresh copies.
                        lLDomain.SetUserProfile( lTempProf );
                    }
                }
            }
        }

        /// <summary>
        /// This method checks if the given string is one of the standard user profile IDs used in DIN18599.
        /// </summary>
        /// <param name="pProfileID">the string to check</param>
        /// <returns>true if the string is one of the standard user profile IDs, false otherwise</returns>
        private bool CheckIfIsStandardUserProfile( string pProfileID )
        {
            #region standard user profiles
            // Exact, case-sensitive match; any other spelling, including a null or empty string,
            // falls to default and counts as non-standard.
            switch (pProfileID)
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
                #endregion standard user profiles
                default:
                    return false;
                }
        }
   
    } // ends class P10MethodParameters2025
}
