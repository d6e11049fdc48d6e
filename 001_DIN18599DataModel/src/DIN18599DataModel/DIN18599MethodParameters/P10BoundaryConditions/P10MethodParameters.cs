using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P10BoundaryConditions;

namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{
    /// <summary>
    /// Method parameters of DIN V 18599-10 (boundary conditions): access to the standard user
    /// profiles, approximate DHW demands and climates of the current data tables, and the update
    /// of a building's references to them when the data tables change. The editions 2011, 2018
    /// and 2025 replace the user profile update with their own.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10MethodParameters
    {
        /// <summary>
        /// Holds the additional interfaces shared by all parts.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;

        /// <summary>
        /// Object containing the data access functions
        /// </summary>
        public DataTablesAndStructures m_Data;

        /// <summary>
        /// Constructor: the data tables arrive later through SetDataTablesAndStructuresObject.
        /// </summary>
        public P10MethodParameters(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Every lookup reads m_Data, so this must be called before any Get method.
        /// </summary>
        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
        {
            m_Data = pData;
        }

        #region standard objects of the data tables
        /// <summary>standard user profile with the ID, or null</summary>
        public P10UserProfile GetStandardUserProfile(string pID)
        {
            foreach (P10UserProfile lProfile in m_Data.m_Part10_UserProfiles)
            {
                if (lProfile.strObjectID == pID)
                    return lProfile;
            }
            return null;
        }

        public bool IsStandardUserProfileAvailable(string pID)
        {
            return GetStandardUserProfile(pID) != null;
        }

        /// <summary>standard approximate DHW demand with the ID, or null</summary>
        public P10ApproximateDHWDemandParameter GetStandardApproximateDHWDemand(string pID)
        {
            foreach (P10ApproximateDHWDemandParameter lDemand in m_Data.m_Part10_ApproxDHWDemand)
            {
                if (lDemand.strObjectID == pID)
                    return lDemand;
            }
            return null;
        }

        public bool IsStandardApproximateDHWDemandAvailable(string pID)
        {
            return GetStandardApproximateDHWDemand(pID) != null;
        }

        /// <summary>standard climate with the ID, or null</summary>
        public P10ClimaticZone GetStandardClimaticZone(string pID)
        {
            foreach (P10ClimaticZone lClimate in m_Data.m_Part10_ClimaticZones)
            {
                if (lClimate.strObjectID == pID)
                    return lClimate;
            }
            return null;
        }

        /// <summary>
        /// ID under which a standard user profile of a building is found in the current data
        /// tables. IDs are matched exactly first; an ID written with other upper and lower case
        /// letters is replaced by the ID of the current tables. An ID found in neither way is
        /// returned unchanged.
        /// </summary>
        public string CheckForUserProfileIDsToBeReplaced(string pID)
        {
            if (pID == null || IsStandardUserProfileAvailable(pID))
                return pID;
            foreach (P10UserProfile lProfile in m_Data.m_Part10_UserProfiles)
            {
                if (string.Equals(lProfile.strObjectID, pID, StringComparison.OrdinalIgnoreCase))
                    return lProfile.strObjectID;
            }
            return pID;
        }
        #endregion

        #region update of the references of a building
        /// <summary>
        /// Binds the zones and lighting domains of the building again to the user profiles held by
        /// the building. The editions replace this with an exchange of the standard profiles.
        /// </summary>
        protected internal virtual void UpdateReferencesUserProfiles(DIN18599Building pBuilding)
        {
            foreach (P0Zone lZone in pBuilding.Zones.Values)
            {
                // Assigning the ID to itself runs the setter, which binds the profile object.
                lZone.BoundaryCondition.strUserProfileID = lZone.BoundaryCondition.strUserProfileID;
                foreach (DIN18599DataModel.P4Lighting.P4LightingDomain lDomain in lZone.LightingDomains.Values)
                {
                    P10UserProfile lProfile = pBuilding.GetUserProfile(lDomain.strIDUserProfile);
                    if (lProfile != null)
                        lDomain.SetUserProfile(lProfile);
                }
            }
        }

        /// <summary>
        /// Exchanges each standard approximate DHW demand of the building for the one of the current
        /// data tables, keeping its reference count, and binds the DHW demands of the zones again.
        /// Demands that the current tables do not hold stay as they are.
        /// </summary>
        protected internal void UpdateReferencesApproxDHWDemands(DIN18599Building pBuilding)
        {
            Dictionary<string, int> lReferences = new Dictionary<string, int>();
            foreach (P10ApproximateDHWDemandParameter lDemand in pBuilding.ApproxDHWDemand.Values)
            {
                if (lDemand.bIsStandardApproximateDHWDemandParameter && IsStandardApproximateDHWDemandAvailable(lDemand.strObjectID))
                    lReferences[lDemand.strObjectID] = lDemand.iReferenceCount;
            }
            foreach (string lID in lReferences.Keys)
            {
                pBuilding.ApproxDHWDemand.Remove(lID);
                P10ApproximateDHWDemandParameter lNew = GetStandardApproximateDHWDemand(lID);
                pBuilding.AddDHWDemand(lNew);
                lNew.iReferenceCount = lReferences[lID];
            }
            foreach (P0Zone lZone in pBuilding.Zones.Values)
            {
                foreach (P10DHWDemand lDHW in lZone.BoundaryCondition.alDHWDemand)
                {
                    if (lDHW.strApproxDHWDemandID != null && pBuilding.ApproxDHWDemand.ContainsKey(lDHW.strApproxDHWDemandID))
                        lDHW.ApproxDHWDemand = pBuilding.ApproxDHWDemand[lDHW.strApproxDHWDemandID] as P10ApproximateDHWDemandParameter;
                }
            }
        }

        /// <summary>
        /// Replaces the climate of the building by the climate with the same ID from the current
        /// data tables. A climate the tables do not hold stays.
        /// </summary>
        protected internal void UpdateReferencesClimateData(DIN18599Building pBuilding)
        {
            if (pBuilding.ClimaticZone == null)
                return;
            P10ClimaticZone lClimate = GetStandardClimaticZone(pBuilding.ClimaticZone.strObjectID);
            if (lClimate != null)
                pBuilding.ClimaticZone = lClimate;
        }
        #endregion
    }
}
