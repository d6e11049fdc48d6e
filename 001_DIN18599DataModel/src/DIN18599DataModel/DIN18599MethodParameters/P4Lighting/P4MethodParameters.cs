using System;
using BeldeRen;
using DIN18599DataModel.P4Lighting;

namespace DIN18599DataModel.DIN18599MethodParameters.P4Lighting
{
    /// <summary>
    /// Read-only facade over tabulated lighting coefficients. Every lookup reads m_Data, so
    /// SetDataTablesAndStructuresObject must be called before any other member, or the first access
    /// throws a NullReferenceException.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P4MethodParameters : IP4MethodParameters
    {
        /// <summary>
        /// The field name must differ from the class name DataTablesAndStructures, otherwise the
        /// export DLL cannot be built.
        /// </summary>
        private DataTablesAndStructures m_Data;        //Achtung: der Name darf nicht die gleiche Bezeichnung wie der Klassenname haben, da sonst die Export DLL nicht erstellt wird
        internal AdditionalInterfaces m_AdditionalInterfaces;

        /// <summary>
        /// Initializes a new instance of the P4MethodParameters class
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        public P4MethodParameters(AdditionalInterfaces pAdditionalInterfaces)
        {
            // The events object on this instance is optional; CheckAndConvertOrientation and
            // fC_Prae_kon only raise errors when theEvents is not null.
            m_AdditionalInterfaces = pAdditionalInterfaces;
        }

        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
        {
            // The table object is shared by reference, not copied, so later changes to its arrays
            // show up here and writes through P4Table20_Table21_arny_mth land in it.
            m_Data = pData;
        }
        /// <summary>
        /// Hidden from COM because a jagged float array does not marshal through the AutoDual
        /// interface. The setter replaces the whole monthly table that fny_mth reads.
        /// </summary>
        [System.Runtime.InteropServices.ComVisible(false)]
        public float[][] P4Table20_Table21_arny_mth
        {
            get { return m_Data.m_Part4_arny_mth; }
            set { m_Data.m_Part4_arny_mth = value; }
        }

        /// <summary>
        /// Hilfsgröße für die Tageslichtversorgung
        /// </summary>
        /// <param name="pIlluminationType">Beleuchtungsart</param>
        /// <returns></returns>
        public float fp_lx(short pIlluminationType)
        {
            // pIlluminationType is used directly as an array index with no range check; an unknown
            // type throws IndexOutOfRangeException.
            return (m_Data.m_Part4_arfp_lx[(int)pIlluminationType]);
        }

        public float fp_lx2018(short pIlluminationType, float pk)
        {
            // Copies the first 12 support points of the row into a fresh array, so every row must
            // hold at least 12 points sorted by ascending fx.
            s2DPoint[] sp_lx = new s2DPoint[12];
            for (int i = 0; i < 12; i++)
            {
                sp_lx[i] = m_Data.m_Part4_arfp_lx2018[(int)pIlluminationType][i];
            }

            // Values of pk outside the table range are clamped to the first or last fy, not
            // extrapolated.
            return InterpolateLinear(sp_lx, pk);

        }

        /// <summary>
        /// Beleuchtungsausnutzungsgrad Kunstlicht inkl. Basisbeleuchtung
        /// </summary>
        /// <param name="pLampType">Lampentyp</param>
        /// <returns></returns>
        public float fk_L(short pLampType, P4ArtificialLighting pAL)
        {
            // A user-supplied fk_L on the artificial-lighting object overrides the table. Values
            // up to 0.001 count as not set, so a null object or a zero falls back to the tabulated
            // lamp value.
            if (pAL != null)
            {
                if(pAL.fk_L > 0.001f)
                {
                    return pAL.fk_L;
                }

            }

            return m_Data.m_Part4_arfk_L[(int)pLampType];
        }

        /// <summary>
        /// Reflexionsgrad des Raumes, in Abhängigkeit von Raumindex, Leuchttyp
        /// und mittlerer Raumreflexion
        /// </summary>
        /// <param name="pIlluminationType">Beleuchtungsart</param>
        /// <returns></returns>
        public float fk_R(short pIlluminationType, float pk)
        {
            // Uses 12 support points per illumination type, the same count as fp_lx2018. Changing
            // it requires that every row holds that many points in ascending order.
            s2DPoint[] sarfk_R = new s2DPoint[12];
            float retFloat;

            for (int i = 0; i <= 11; i++)
            {
                sarfk_R[i] = m_Data.m_Part4_arfk_R[(int)pIlluminationType][i];
            }
            retFloat = InterpolateLinear(sarfk_R, pk);
            return (retFloat);
        }

        /// <summary>
        /// Raumindex, in Abhängigkeit vom Verhältnis der Räume
        /// 
        /// Achtung: Der Stunstarray darf nicht zu klein gewählt werden, da sonst der numerischen Differentiation keine Stützstellen mehr zur
        /// Berechnung vorliegen
        /// </summary>
        /// <param name="pIlluminationType">Beleuchtungsart</param>
        /// <returns></returns>
        public float feta_R(short pIlluminationType, float pk)
        {
            // Only 10 support points per row. Per the summary, shortening the row removes points
            // the lookup relies on.
            s2DPoint[] sarfeta_R = new s2DPoint[10];
            for (int i = 0; i <= 9; i++)
            {
                sarfeta_R[i] = m_Data.m_Part4_arfeta_R[(int)pIlluminationType][i];
            }
            return (InterpolateLinear(sarfeta_R, pk));
        }

        /// <summary>
        /// 	
        /// relatives Tageslichtversorgungsniveau SNA
        /// </summary>
        /// <param name="pOrientation"></param>
        /// <returns></returns>
        public float ft_rel_TL_SNA(short pOrientation)
        {
            // Passes empty identifiers because no object context is available, so any error raised
            // for an unknown orientation carries no source reference.
            return m_Data.m_Part4_arft_rel_TL_SNA[CheckAndConvertOrientation("", "", "", pOrientation)];
        }

        /// <summary>
        /// 	
        /// relatives Tageslichtversorgungsniveau SNA
        /// </summary>
        /// <param name="pLD_ID">LD_ID</param>
        /// <param name="pFs_id">Fs_id</param>
        /// <param name="pFs_Name">Fs_Name</param>
        /// <param name="pOrientation">Himmelsrichtung</param>
        /// <returns></returns>
        public float ft_rel_TL_SNA(string pLD_ID, string pFs_id, string pFs_Name, short pOrientation)
        {
            return m_Data.m_Part4_arft_rel_TL_SNA[CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation)];
        }

        /// <summary>
        /// 	
        /// relatives Tageslichtversorgungsniveau SA
        /// </summary>
        /// <param name="pOrientation">Himmelsrichtung</param>
        /// <returns>relatives Tageslichtversorgungsniveau SA</returns>
        public float ft_rel_TL_SA(short pOrientation)
        {
            // Delegates to the four-argument overload with empty identifiers, so both overloads
            // share one index mapping.
            return ft_rel_TL_SA("", "", "", pOrientation);
        }

        /// <summary>
        /// 	
        /// relatives Tageslichtversorgungsniveau SA
        /// </summary>
        /// <param name="pOrientation">Himmelsrichtung</param>
        /// <param name="pLD_ID">LD_ID</param>
        /// <param name="pFs_id">Fs_id</param>
        /// <param name="pFs_Name">Fs_Name</param>
        /// <returns></returns>
        public float ft_rel_TL_SA(string pLD_ID, string pFs_id, string pFs_Name, short pOrientation)
        {
            return m_Data.m_Part4_arft_rel_TL_SA[CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation)];
        }

        /// <summary>
        /// Qualität der Tageslichtversorgung des Raumes
        /// </summary>
        /// <param name="pD_RB">pD_RB</param>
        /// <returns></returns>
        public string strDaylightPenetrationClassification(float pD_RB)
        {
            // The result is always "Good"; pD_RB is not evaluated.
            string retstring;
            retstring = "";

            retstring = "Good";

            return (retstring);
        }

        /// <summary>
        /// 	
        /// C_TL_Vers SNA
        /// </summary>
        /// <param name="pOrientation">Himmelsrichtung</param>
        /// <param name="pDaylightPenetrationClassification">Qualität der Tageslichtversorgung des Raumes</param>
        /// <param name="pE_M">Raumnutzebene</param>
        /// <param name="ptau_eff_SNA">ptau_eff_SNA</param>
        /// <returns></returns>
        public float fC_TL_Vers_SNA(short pOrientation,
                short pDaylightPenetrationClassification,
                short pE_M,
                float ptau_eff_SNA)
        {
            // Same lookup without object identifiers; error messages from the orientation mapping
            // will have empty IDs.
            return fC_TL_Vers_SNA("", "", "", pOrientation, pDaylightPenetrationClassification, pE_M, ptau_eff_SNA);
        }

        /// <summary>
        /// 	
        /// C_TL_Vers SNA
        /// </summary>
        /// <param name="pLD_ID">LD_ID</param>
        /// <param name="pFs_id">Fs_id</param>
        /// <param name="pFs_Name">Fs_Name</param>
        /// <param name="pOrientation">Himmelsrichtung</param>
        /// <param name="pDaylightPenetrationClassification">Qualität der Tageslichtversorgung des Raumes</param>
        /// <param name="pE_M">Raumnutzebene</param>
        /// <param name="ptau_eff_SNA">ptau_eff_SNA</param>
        /// <returns></returns>
        public float fC_TL_Vers_SNA(string pLD_ID,
                string pFs_id,
                string pFs_Name,
                short pOrientation,
                short pDaylightPenetrationClassification,
                short pE_M,
                float ptau_eff_SNA)
        {
            //Sondersituationen im Programm behandeln
            if (pDaylightPenetrationClassification == 0)
            {
                //keine Fensterflächen bzw. keine Tageslichtversorgung vorhanden
                return (0);
            }

            // Truncation means any tau below 0.1 (for example 0.09 gives (int)0.9 = 0) is treated
            // as no daylight and returns 0 before indexing.
            if ((int)(10 * ptau_eff_SNA) == 0)
            {
                //Tag=Nacht Zustand 
                return (0);
            }

            // Classification is 1-based, hence the -1; 0 was handled above. Tau is rounded to the
            // nearest tenth, for example 0.46 gives (int)(4.6 + 0.5) = 5, so the last dimension
            // needs entries up to 10 times the largest tau.
            return (m_Data.m_Part4_arC_TL_Vers_SNA[CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation)][pDaylightPenetrationClassification - 1][pE_M][(int)(10 * ptau_eff_SNA + 0.5f)].fy);
        }

        /// <summary>
        /// 	
        /// Minderung Tageslicht SNA Abhängigkeit Prüfraum
        /// </summary>
        /// <param name="pE_M">Prüfraum</param>
        /// <returns></returns>
        public float fa_1(short pE_M)
        {
            // pE_M is a direct index (0..2 as produced by MapE_M), not an illuminance in lux.
            return (m_Data.m_Part4_arfa_1[pE_M]);
        }

        /// <summary>
        /// 	
        /// Minderung Tageslicht SNA Abhängigkeit Prüfraum
        /// </summary>
        /// <param name="pE_M">pE_M</param>
        /// <returns></returns>
        public float fa_1(float pE_M)
        {
            // Anpassung auf die Unterprogramm Grundrechenarten
            short schE_M;
            // Converts an illuminance such as 500 lx to the band index 1 before the lookup.
            schE_M = MapE_M(pE_M);
            return (m_Data.m_Part4_arfa_1[schE_M]);
        }

        /// <summary>
        /// 	
        /// Minderung Tageslicht SNA Abhängigkeit vom Prüfraum
        /// </summary>
        /// <param name="pE_M">pE_M</param>
        /// <returns></returns>
        public float fa_2(short pE_M)
        {
            // Same indexing rule as fa_1: pE_M must already be a band index.
            return (m_Data.m_Part4_arfa_2[pE_M]);
        }

        /// <summary>
        /// 	
        /// Minderung Tageslicht SNA Abhängigkeit vom Prüfraum
        /// </summary>
        /// <param name="pE_M">pE_M</param>
        /// <returns></returns>
        public float fa_2(float pE_M)
        {
            // Anpassung auf die Unterprogramm Grundrechenarten
            short schE_M;
            // For example 750 lx maps to index 2 and 300 lx to index 0.
            schE_M = MapE_M(pE_M);
            return (m_Data.m_Part4_arfa_2[schE_M]);
        }

        /// <summary>
        /// 	
        /// Minderung Tageslicht SNA Abhängigkeit von der Orientierung der zu betrachtenden Fassadenseite
        /// </summary>
        /// <param name="pOrientation"></param>
        /// <returns></returns>
        public float fa_3(short pOrientation)
        {
            return (fa_3("", "", "", pOrientation));
        }

        /// <summary>
        /// 	
        /// Minderung Tageslicht SNA Abhängigkeit von der Orientierung der zu betrachtenden Fassadenseite
        /// </summary>
        /// <param name="pLD_ID"></param>
        /// <param name="pFs_id"></param>
        /// <param name="pFs_Name"></param>
        /// <param name="pOrientation"></param>
        /// <returns></returns>
        public float fa_3(string pLD_ID, string pFs_id, string pFs_Name, short pOrientation)
        {
            // Indexed by the converted orientation 0..3, so the table needs four entries.
            return (m_Data.m_Part4_arfa_3[CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation)]);
        }
        
        /// <summary>
        /// 	
        /// Beiwert Minderung Solarfaktor SA
        /// </summary>
        /// <param name="pShadingType">pShadingType</param>
        /// <returns></returns>
        public float fC_TL_Vers_Sa(short pShadingType)
        {

            // pShadingType is used unchecked as the index.
            return (m_Data.m_Part4_arC_TL_Vers_SA[pShadingType]);
        }
        
        /// <summary>
        /// 	
        /// Dachformfaktor
        /// </summary>
        /// <param name="pIncline">pIncline</param>
        /// <returns></returns>
        public float fD_a(float pIncline)
        {
            // The roof-incline table must be sorted by ascending angle. Inclines outside its range
            // take the nearest end value.
            return (InterpolateLinear(m_Data.m_Part4_arfD_a, pIncline));
        }

        #region Daten nach SIA


        /// <summary>
        /// Tabulated room utilisation for the case named by the LB suffix. Continuous geometry
        /// ratios and the angle are bucketed into table classes: hs/bs has 2 classes split at
        /// 0.375, as/bs 3 classes split at 1.5 and 3, gamma_W 3 classes split at 45 and 75 degrees.
        /// </summary>
        public float feta_R_LB(float pratio_hs_bs, float pratio_as_bs, float pgamma_W, float pk)
        {
            short schratio_hs_bs;//573)
            short schratio_as_bs;//574)
            short schgamma_W;//575)

            if (pratio_hs_bs < 0.375f)//577)
            {
                schratio_hs_bs = 0;
            }
            else
            {
                schratio_hs_bs = 1;
            }

            if (pratio_as_bs < 1.5f)//582)
            {
                schratio_as_bs = 0;
            }
            else if (pratio_as_bs < 3)
            {
                schratio_as_bs = 1;
            }
            else
            {
                schratio_as_bs = 2;
            }

            if (pgamma_W < 45)//590)
            {
                schgamma_W = 0;
            }
            else if (pgamma_W < 75)
            {
                schgamma_W = 1;
            }
            else
            {
                schgamma_W = 2;
            }

            // The room index is snapped to one of 10 support points, not interpolated, for example
            // pk = 1.2 gives position 3.
            return (m_Data.m_Part4_arfeta_R_LB[schratio_hs_bs][schratio_as_bs][schgamma_W][RoomIndexPosition(pk)].fy);

        }


        /// <summary>
        /// Same bucketing scheme for the SD case. Note that gamma_W has 4 classes here, split at
        /// 37.5, 52.5 and 67.5, so this table's third dimension is 4 wide.
        /// </summary>
        public float feta_R_SD(float pratio_hG_hW, float pgamma_F, float pgamma_W, float pk)
        {
            short schratio_hG_hW;
            short schgamma_F;
            short schgamma_W;


            if (pratio_hG_hW < 0.75f)//563)
            {
                schratio_hG_hW = 0;
            }
            else
            {
                schratio_hG_hW = 1;
            }

            if (pgamma_F < 45)//568)
            {
                schgamma_F = 0;
            }
            else if (pgamma_F < 75)
            {
                schgamma_F = 1;
            }
            else
            {
                schgamma_F = 2;
            }

            if (pgamma_W < 37.5f)//875)
            {
                schgamma_W = 0;
            }
            else if (pgamma_W < 52.5f)
            {
                schgamma_W = 1;
            }
            else if (pgamma_W < 67.5f)
            {
                schgamma_W = 2;
            }
            else
            {
                schgamma_W = 3;
            }

            // As in feta_R_LB, the room index is a step lookup via RoomIndexPosition.
            return (m_Data.m_Part4_arfeta_R_SD[schratio_hG_hW][schgamma_F][schgamma_W][RoomIndexPosition(pk)].fy);

        }

        /// <summary>
        /// Daylight reduction for rooflights. Orientation row 0 is reserved for the flat case; rows
        /// 1..3 come from the converted facade orientation.
        /// </summary>
        public float fC_TL_Vers_RL(string pLD_ID, string pFs_id, string pFs_Name, short pOrientation, short pDaylightPenetrationClassification, short pE_M, float pincline)
        {
            short schOrientation;//630)
            short schincline;//631)
            
            //Sondersituationen im Programm behandeln
            if (pDaylightPenetrationClassification == 0)//653)
            {
                //keine Fensterflächen bzw. keine Tageslichtversorgung vorhanden
                return (0);
            }
            
            // A raw orientation value of 0 short-circuits to the flat row and incline class 0,
            // whatever pincline is.
            if (pOrientation == 0)//658)
            {
                //pincline wird 0°<= x < 90°
                return (m_Data.m_Part4_arC_TL_Vers_RL[0][pDaylightPenetrationClassification - 1][pE_M][0].fy);
            }
            
            //Abhängigkeit: Hangorientierung
            if (pincline < 37.5f)//664)
            {
                schincline = 0;
            }
            else if (pincline < 52.5f)
            {
                schincline = 1;
            }
            else if (pincline < 75)
            {
                schincline = 2;
            }
            else
            {
                schincline = 3;
            }

            // Converted index 2 maps to row 1, indices 1 and 3 map to row 2, and everything else
            // (0, including unknown orientations, which also raise an error) maps to row 3. The
            // conversion runs up to three times, so an unknown orientation can fire the error
            // event repeatedly.
            if (CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation) == 2)
            {
                schOrientation = 1;//678)
            }
            else if (CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation) == 1 || CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation) == 3)
            {
                schOrientation = 2;//680)
            }
            else
            {
                schOrientation = 3;//682)
            }

            
            // Below 15 degrees the incline class is ignored in favour of the flat row, so the
            // earlier incline bucketing only matters from 15 degrees up.
            if (pincline < 15)
            {
                //Mindestwert SIA: pincline kleiner 15° => Tabellenwert des Hangneigungswinkels 0° verwenden
                return (m_Data.m_Part4_arC_TL_Vers_RL[0][pDaylightPenetrationClassification - 1][pE_M][0].fy);
            }
            else
            {
                return (m_Data.m_Part4_arC_TL_Vers_RL[schOrientation][pDaylightPenetrationClassification - 1][pE_M][schincline].fy);
            }
        }

        #endregion


        #region Konstante Licht


        /// <summary>
        /// 	
        /// Beiwert Minderung Tageslicht Konstantlichtregelung
        /// </summary>
        /// <param name="pDaylightPenetrationClassification">pDaylightPenetrationClassification</param>
        /// <param name="pE_M">pE_M</param>
        /// <param name="pDaylightControlType">Regelung der Tageslichtversorgung</param>
        /// <returns></returns>
        public float fC_TL_kon(short pDaylightPenetrationClassification, short pE_M, short pDaylightControlType)
        {
            // Classification 0 means no daylight, and it also keeps the -1 index below from going
            // negative.
            if (pDaylightPenetrationClassification == 0)
            {
                //keine Fensterflächen bzw. keine Tageslichtversorgung vorhanden
                return (0);
            }

            // Any out-of-range classification, illuminance band or control type silently yields 0
            // instead of throwing.
            try
            {
                return (m_Data.m_Part4_arC_TL_kon[pDaylightPenetrationClassification - 1][pE_M][pDaylightControlType]);
            }
            catch
            {
                return (0);
            }
            
        }
        #endregion
        /// <summary>
        /// 	relative Beleuchtungsstärke
        /// 	
        /// Berechnung gültig für The Netherlands
        /// </summary>
        /// <param name="pLD_ID"></param>
        /// <param name="pFs_id"></param>
        /// <param name="pFs_Name"></param>
        /// <param name="bIsRooflight">Flag, ob Defaultwert für Dachflächenversorgung verwendet wird</param>
        /// <param name="pShadingType">Nutzungstyp, verwendeter Sonnenschutz</param>
        /// <param name="pOrientation">Orientierung</param>
        /// <param name="pMonth">pMonth</param>
        /// <returns>fny_mth</returns>
        public float fny_mth(string pLD_ID,
                    string pFs_id,
                    string pFs_Name,
                    bool bIsRooflight,
                    short pShadingType,
                    short pOrientation,
                    short pMonth)
        {

            // Rooflights always use column 3 whatever the facade orientation, so each monthly row
            // needs 4 columns. pMonth is used directly as the row index.
            if (bIsRooflight)
            {
                //Achtung hier kann die Fassadenausrichtung (pOrientation) vernachlässigt werden
                return (m_Data.m_Part4_arny_mth[pMonth][3]);
            }
            
            // These three shading types always use column 0 and skip the orientation check.
            if (pShadingType == (short)P4StaticDefinitions.FenestrationShadingType.WithShadingAndExternalDC || pShadingType == (short)P4StaticDefinitions.FenestrationShadingType.WithShadingButoutDC || pShadingType == (short)P4StaticDefinitions.FenestrationShadingType.WithoutShadingAndExternalDC)
            {
                //'liegt in der Definition der SN 41500
                return (m_Data.m_Part4_arny_mth[pMonth][0]);
            }
            
            // Converted orientation 2 selects column 1, while 1 or 3 select column 2. All
            // remaining cases, including converted 0, fall through to column 0.
            if (CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation) == 2)
            {
                //Nordorientierung
                return (m_Data.m_Part4_arny_mth[pMonth][1]);
            }

            if (CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation) == 1 || CheckAndConvertOrientation(pLD_ID, pFs_id, pFs_Name, pOrientation) == 3)
            {
                //SE und SW Orientierung
                return (m_Data.m_Part4_arny_mth[pMonth][2]);
            }

            //Default-Ausrichtung
            return (m_Data.m_Part4_arny_mth[pMonth][0]);
        }

        #region Hilfsprogramme Unterprogramme

        #region Mathematische Unterprogramme

        /// <summary>
        /// 	ACHTUNG: Der Algorithmus setzt eine aufsteigende Sortierung voraus
        /// </summary>
        /// <param name="arr">arr</param>
        /// <param name="ars">s</param>
        /// <returns></returns>
        private float InterpolateLinear(s2DPoint[] arr, float ars)
        {
            // Linear interpolation on a table sorted by ascending fx; inputs outside the range are
            // clamped to the end values.
            float lret;       //632: 		
            int iINF = 0;      //633: 
            int iSUP = 1;      //634: 
            
            

            if (ars < arr[0].fx)
            {
                return (arr[0].fy);
            }

            if (ars > arr[arr.Length - 1].fx)
            {
                return (arr[arr.Length - 1].fy);
            }
            
            // The loop does not break, so when ars equals an inner support point the last matching
            // interval wins. The result is the same, because both neighbouring intervals give that
            // point's fy.
            for (int i = 0; i <= arr.Length - 2; i++)
            {
                if (ars >= arr[i].fx && ars <= arr[i + 1].fx)
                {
                    iINF = i;
                    iSUP = i + 1;
                }
            }

            //Interpolation auf einen Wert lret durchführen.
            lret = (ars - arr[iINF].fx) / (arr[iSUP].fx - arr[iINF].fx);
            // For example, points (1, 0.4) and (2, 0.6) with ars = 1.5 give 0.4 + 0.5 * 0.2 = 0.5.
            // Two points with equal fx in the matched interval divide by zero.
            return (arr[iINF].fy + lret * (arr[iSUP].fy - arr[iINF].fy));
        }
        #endregion

        /// <summary>
        /// Methodeneinstieg für fC_TL_Vers_SNA
        /// </summary>
        /// <param name="pE_M"></param>
        /// <returns></returns>
        public short MapE_M(float pE_M)
        {
            // Bands are below 400, 400 up to below 625, and 625 and above, giving indices 0, 1 and
            // 2 for use as pE_M in the table lookups.
            if (pE_M < 400)//23)
            {
                return (0);
            }
            
            if (pE_M < 625)//25)
            {
                return (1);
            }
            
            return (2);
        }

        /// <summary>
        /// Uses the same band limits as MapE_M but returns the band's nominal illuminance (300, 500
        /// or 750) instead of its index.
        /// </summary>
        public float fMapE_M(float pE_M)
        {
            if (pE_M < 400)//23)
            {
                return (300);
            }

            if (pE_M < 625)//25)
            {
                return (500);
            }

            return (750);
        }


        /// <summary>
        /// Ermittelt die Stützstelle des Raumindex in den SIA-Tabellen
        /// </summary>
        /// <param name="pk">Raumindex als float</param>
        /// <returns></returns>
        private short RoomIndexPosition(float pk)
        {
            // The thresholds lie between the tabulated room index support points, so this snaps to
            // the nearest of 10 columns. Everything from 4.5 upward lands in position 9.
            if (pk < 0.7f)//144)
            {
                return (0);
            }
            else if (pk < 0.9f)//145)
            {
                return (1);
            }
            else if (pk < 1.125f)//146)
            {
                return (2);
            }
            else if (pk < 1.375f)//148)
            {
                return (3);
            }
            else if (pk < 1.75f)//149)
            {
                return (4);
            }
            else if (pk < 2.25f)//150)
            {
                return (5);
            }
            else if (pk < 2.75f)//151)
            {
                return (6);
            }
            else if (pk < 3.5f)//153)
            {
                return (7);
            }
            else if (pk < 4.5f)//155)
            {
                return (8);
            }
            else
            {
                return (9);
            }

        }
        #endregion

        /// <summary>
        /// Rechnet die Fassadenausrichtung in den Tabellenindex um
        /// 
        /// </summary>
        /// <param name="pOrientation">Fassadenausrichtung, die umgerechnet wird</param>
        /// <returns></returns>
        public short CheckAndConvertOrientation(string pLD_ID, string pFs_id, string pFs_Name, short pOrientation)
        {
            // Several facade orientations share one index, since the tables only have four
            // orientation rows, grouped as fny_mth names its columns: 2 north (N, NE, NW), 1 and 3
            // the sides (E and SE, W and SW), 0 the default (S, horizontal and not given).
            switch (pOrientation)
            {
                case (short)CGlobDeclar.FacadeOrientation.N:
                case (short)CGlobDeclar.FacadeOrientation.NE:
                case (short)CGlobDeclar.FacadeOrientation.NW:
                    return (2);
                case (short)CGlobDeclar.FacadeOrientation.NoSun:
                    return (0);
                case (short)CGlobDeclar.FacadeOrientation.Zenith:
                    return (0);
                case (short)CGlobDeclar.FacadeOrientation.S:
                    return (0);
                case (short)CGlobDeclar.FacadeOrientation.E:
                case (short)CGlobDeclar.FacadeOrientation.SE:
                    return (1);
                case (short)CGlobDeclar.FacadeOrientation.V:
                    return (2);
                case (short)CGlobDeclar.FacadeOrientation.W:
                case (short)CGlobDeclar.FacadeOrientation.SW:
                    return (3);
                case (short)CGlobDeclar.FacadeOrientation.UserDefined:
                    return (3);
                case (short)CGlobDeclar.FacadeOrientation.Roof:
                    return (0);
                default:
                    // An unknown orientation reports an error when events are attached, but still
                    // returns 0, so the calculation continues with row 0.
                    if (m_AdditionalInterfaces.theEvents != null)
                    {
                        m_AdditionalInterfaces.theEvents.TriggerError(pLD_ID, pFs_id, pFs_Name, (short)AdditionalInterfaces.ErrorEvent.pshNotImplementedException, "MethodParameters_Error_0007", "P4MethodParameters.CheckAndConvertOrientation", true);
                    }
                    return (0);
            }

        }

        #region Artificial Lighting Control

        /// <summary>
        /// Minderung der Energie infolge Präsenzkontroll
        /// </summary>
        /// <param name="pPresenceControlType">pPresenceControlType</param>
        /// <param name="pC_A">pC_A</param>
        /// <param name="pUserProfileID">pUserProfileID</param>
        /// <returns></returns>
        public float fC_Prae_kon(short pPresenceControlType, float pC_A, string pUserProfileID)
        {
            // Entry [1] is the value with presence control and [0] the value without; the table
            // needs at least two entries.
            switch (pPresenceControlType)
            {
                case (short)DIN18599Enumerations.P4Enums.PresenceControlType.Manual:
                    // pUserProfileID must not be null. Profiles starting with "u16_" never get the
                    // presence value here, even when pC_A is 0.9 or more.
                    if (pC_A >= 0.9f && !pUserProfileID.StartsWith("u16_"))
                    {
                        //Default-Wert für Multispace-Bereiche (SN 41523/2018 - Tabelle 159) bzw. Wert für Zeitvallotment 0.9
                        return (m_Data.m_Part4_fC_Prae_kon[1]);
                    }
                    else
                    {
                        //Keine Präsenzkontrolle vorhanden (ohne Zeitvallotment < 0.9)
                        return (m_Data.m_Part4_fC_Prae_kon[0]);
                    }
                case (short)DIN18599Enumerations.P4Enums.PresenceControlType.Automatic:
                    //Mit Präsenzkontrolle
                    return (m_Data.m_Part4_fC_Prae_kon[1]);
                default:                    
                    if(m_AdditionalInterfaces.theEvents != null)
                    {
                        m_AdditionalInterfaces.theEvents.TriggerError((short)AdditionalInterfaces.ErrorEvent.pshNotImplementedException, "MethodParameters_Error_0007", "P4MethodParameters.fC_Prae_kon - unknown Control system", true);
                    }
                    // Unknown control types give 0 after the optional error event, and that 0 then
                    // flows into the calculation.
                    return (0);

            }

            
        }
        #endregion

        /// <summary>
        /// Korrekturfaktor EVG
        /// </summary>
        /// <param name="pEnumLampReadingBallastType"></param>
        /// <returns></returns>
        public float fk_BG(short pEnumLampReadingBallastType)
        {
            // HID ballasts always return 1 without touching the table, so the table does not need
            // an entry at that index.
            if (pEnumLampReadingBallastType == (short)DIN18599Enumerations.P4Enums.LampReadingBallastType.HIDBallast)
            {
                return (1);
            }
            else
            {
                return (m_Data.m_Part4_fk_BG[pEnumLampReadingBallastType]);
            }
        }

    }

}
