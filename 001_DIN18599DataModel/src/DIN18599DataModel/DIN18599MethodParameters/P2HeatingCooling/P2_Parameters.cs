/*
 * Looks up and interpolates heating and cooling reduction factors from tables that live in a
 * shared DataTablesAndStructures object. P2MethodParameters holds no tables of its own: every
 * property and lookup reads m_Data, so SetDataTablesAndStructuresObject must be called before any
 * other member. When a required table is null, each public lookup raises a warning through
 * theEvents, if it is present, and returns a fixed fallback instead of throwing. The appendix
 * lookups find a row by incline and, where needed, by angle, then pick the winter and summer
 * columns by orientation. GetFx picks a Table 3 row by construction element type and a column by
 * the B value and a computed thermal resistance; P2Structures declares the serializable row
 * classes these tables are built from.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling
{
    /// <summary>
    /// AutoDual makes COM generate a dual interface from the public members, so COM clients can
    /// call the lookups by name or through the vtable.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2MethodParameters: IP2MethodParameters
    {
        /// <summary>
        /// Gives access to the events sink used for warnings. theEvents is checked for null before
        /// each use, but this reference itself is used without a check, so the constructor argument
        /// must not be null.
        /// </summary>
        protected internal BeldeRen.AdditionalInterfaces m_AdditionalInterfaces;
        /// <summary>
        /// Shared table store that every property and lookup reads. It stays null until
        /// SetDataTablesAndStructuresObject runs, and any lookup called before that throws a
        /// NullReferenceException on its first table access.
        /// </summary>
        public DataTablesAndStructures m_Data;
        #region constructor and destructor

        /// <summary>
        /// Stores only the interfaces object. The tables are attached later and separately, which
        /// lets one data store be shared by several parameter objects.
        /// </summary>
        public P2MethodParameters(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            m_AdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Replaces the reference rather than copying the tables, so later changes made through the
        /// properties write straight into pData.
        /// </summary>
        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
        {
            m_Data = pData;
        }
        #endregion

        #region Table3_Fh_fh

        /// <summary>
        /// Generic List types cannot be exposed through COM, so the list properties are hidden from
        /// COM clients. The rows are indexed by construction element type value in GetFx, so their
        /// order must follow that enumeration.
        /// </summary>
        [ComVisible(false)]
        public List<P2Structures.P2Table3> P2Table3
        {
            get { return m_Data.m_P2Table3; }
            set { m_Data.m_P2Table3 = value; }
        }
        public float[] arfn_50
        {
            get { return m_Data.m_arfn_50; }
            set { m_Data.m_arfn_50 = value; }
        }
        /// <summary>
        /// Same five-entry layout as arfn_50, read by Get_fq_50.
        /// </summary>
        public float[] arfq_50
        {
            get { return m_Data.m_arfq_50; }
            set { m_Data.m_arfq_50 = value; }
        }
        #endregion
        #region Appendix

        /// <summary>
        /// Appendix tables A1 to A5 share one row type. A1 to A3 are keyed by incline and angle,
        /// while A4 and A5 are keyed by incline alone and chosen by shading control in Get_fa.
        /// </summary>
        [ComVisible(false)]
        public List<P2Structures.P2TablesAppendix> P2TableA1
        {
            get { return m_Data.m_P2TableA1; }
            set { m_Data.m_P2TableA1 = value; }
        }
        [ComVisible(false)]
        public List<P2Structures.P2TablesAppendix> P2TableA2
        {
            get { return m_Data.m_P2TableA2; }
            set { m_Data.m_P2TableA2 = value; }
        }
        [ComVisible(false)]
        public List<P2Structures.P2TablesAppendix> P2TableA3
        {
            get { return m_Data.m_P2TableA3; }
            set { m_Data.m_P2TableA3 = value; }
        }
        [ComVisible(false)]
        public List<P2Structures.P2TablesAppendix> P2TableA4
        {
            get { return m_Data.m_P2TableA4; }
            set { m_Data.m_P2TableA4 = value; }
        }
        [ComVisible(false)]
        public List<P2Structures.P2TablesAppendix> P2TableA5
        {
            get { return m_Data.m_P2TableA5; }
            set { m_Data.m_P2TableA5 = value; }
        }

        #endregion


        #region public methods

        /// <summary>
        /// Maps an air tightness category to an entry of arfn_50. The RLT flag only matters for
        /// category I, where it picks entry 1 over entry 0. For example, Category_III returns entry
        /// 3 whatever the flag is.
        /// </summary>
        public float Get_fn_50(short pLeakTightness, bool pHasRLT)
        {
            // Without the array, the method warns and returns 0 rather than an error value, so
            // callers cannot tell a missing table from a stored zero.
            if (m_Data.m_arfn_50 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.Get_fn_50 - F_n_50 = 0 gesetzt." );

                return 0;
            }
            if (pLeakTightness == (short)P2Enums.AirTightness.Category_I)
            {
                if (pHasRLT)
                    return m_Data.m_arfn_50[1];
                else
                    return m_Data.m_arfn_50[0];
            }
            else if (pLeakTightness == (short)P2Enums.AirTightness.Category_II)
                return m_Data.m_arfn_50[2];
            else if (pLeakTightness == (short)P2Enums.AirTightness.Category_III)
                return m_Data.m_arfn_50[3];
            else if (pLeakTightness == (short)P2Enums.AirTightness.Category_IV)
                return m_Data.m_arfn_50[4];
            else
                return -1;
        }


        /// <summary>
        /// Same mapping as Get_fn_50, but it reads arfq_50 and returns 0 rather than -1 for an
        /// unknown category.
        /// </summary>
        public float Get_fq_50(short pLeakTightness, bool pHasRLT)
        {
            if (m_Data.m_arfq_50 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.Get_fq_50 - F_n_50 = 0 gesetzt.");

                return 0;
            }
            if (pLeakTightness == (short)P2Enums.AirTightness.Category_I)
            {
                if (pHasRLT)
                    return m_Data.m_arfq_50[1];
                else
                    return m_Data.m_arfq_50[0];
            }
            else if (pLeakTightness == (short)P2Enums.AirTightness.Category_II)
                return m_Data.m_arfq_50[2];
            else if (pLeakTightness == (short)P2Enums.AirTightness.Category_III)
                return m_Data.m_arfq_50[3];
            else if (pLeakTightness == (short)P2Enums.AirTightness.Category_IV)
                return m_Data.m_arfq_50[4];
            else
                return 0;

        }


        #region P2Appendix
        //Appendix table values
        public void Get_fF_h(float pgamma_V_lV, short pIncline, short pOrientation, out float pValSummer, out float pValWinter)
        {
            // A missing A1 table leaves both outputs at 0. Note that the public signature lists
            // summer before winter, while Get_TableA4_5 takes winter first, and the calls below
            // pass the outputs in that swapped order on purpose.
            if (m_Data.m_P2TableA1 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.Get_fF_h - F_h = 0 gesetzt.");

                pValWinter = 0;
                pValSummer = 0;
                return;
            }

            // The checks below sort the angle onto a 10-degree grid from 0 to 40. An exact grid
            // value sets test2 to -1, which means one row is enough. A value between grid points
            // keeps the lower point in test1 and the upper one in test2 for interpolation. Values
            // of 40 or more clamp to the 40 row. The checks are not exclusive else-ifs, but for a
            // non-negative angle only one of them sets the bounds.
            float test1 = 0;
            float test2 = 0;
            //Ermitteln der gamma_V_ausl in Abhängigkeit
            if (Utilities.CompareFloats3(pgamma_V_lV, 0.0f))
            {
                test1 = 0;
                test2 = -1;
            }

            if (pgamma_V_lV > 0.0f && pgamma_V_lV < 10)
            {
                test1 = 0;
                test2 = 10;
            }

            if (Utilities.CompareFloats3(pgamma_V_lV, 10))
            {
                test1 = 10;
                test2 = -1;
            }

            if (pgamma_V_lV > 10 && pgamma_V_lV < 20)
            {
                test1 = 10;
                test2 = 20;
            }

            if (Utilities.CompareFloats3(pgamma_V_lV, 20))
            {
                test1 = 20;
                test2 = -1;
            }

            if (pgamma_V_lV > 20 && pgamma_V_lV < 30)
            {
                test1 = 20;
                test2 = 30;
            }

            if (Utilities.CompareFloats3(pgamma_V_lV, 30))
            {
                test1 = 30;
                test2 = -1;
            }

            if (pgamma_V_lV > 30 && pgamma_V_lV < 40)
            {
                test1 = 30;
                test2 = 40;
            }

            // The upper bound clamps rather than extrapolates, so an angle of 55 gives exactly the
            // same factors as 40.
            if (pgamma_V_lV >= 40)
            {
                test1 = 40;
                test2 = -1;
            }
            
            // Finds the A1 row whose incline matches and whose angle equals test1. If no row
            // matches, an all-zero row comes back, so the factors for any listed orientation come
            // out as 0.
            P2Structures.P2TablesAppendix pTableHZuordnung = this.Get_P2TablesAppendix(m_Data.m_P2TableA1, pIncline, test1);
            // On an exact grid angle the same row is passed as both the winter and the summer
            // source, so no interpolation is done.
            if (test2 == -1)
            {
                this.Get_TableA4_5(pTableHZuordnung, pTableHZuordnung, pOrientation, out pValWinter, out pValSummer);
            }
            else
            {
                // The upper grid row for linear interpolation. Both rows must exist in A1 for the
                // incline, or the missing side falls back to zeros.
                P2Structures.P2TablesAppendix pTableHZuordnung2 = this.Get_P2TablesAppendix(m_Data.m_P2TableA1, pIncline, test2);

                float pValWinter1;
                float pValSummer1;
                this.Get_TableA4_5(pTableHZuordnung, pTableHZuordnung, pOrientation, out pValWinter1, out pValSummer1);
                float pValWinter2;
                float pValSummer2;
                this.Get_TableA4_5(pTableHZuordnung2, pTableHZuordnung2, pOrientation, out pValWinter2, out pValSummer2);


                // Multiplying by 0.1 equals dividing by the 10-degree step that A1 uses. For
                // example, an angle of 15 gives test1 = 10 and a factor of 0.5, so each output is
                // the mean of the 10 and 20 rows.
                float factor = (pgamma_V_lV - test1) * 0.1f;
                pValWinter = pValWinter1 + factor * (pValWinter2 - pValWinter1);
                pValSummer = pValSummer1 + factor * (pValSummer2 - pValSummer1);
            }
        }

	//Table A2
        public void Get_fF_0(float pgamma_V_hA, short pIncline, short pOrientation, out float pValSummer, out float pValWinter)
        {
            // Works like Get_fF_h, but on table A2 with grid points 0, 30, 45 and 60.
            if (m_Data.m_P2TableA2 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.Get_fF_0 - F_0 = 0 gesetzt.");

                pValWinter = 0;
                pValSummer = 0;
                return;
            }
            // An incline of 0 bypasses A2 entirely and reuses the A1 lookup with the same angle,
            // so A2 needs no rows for incline 0. The null check above still runs first, so A2 must
            // be loaded even in that case.
            if (pIncline == 0)
            {
                this.Get_fF_h(pgamma_V_hA, pIncline, pOrientation, out pValSummer, out pValWinter);
                return;
            }

            // Grid points here are 0, 30, 45 and 60 degrees, and angles of 60 or more clamp to the
            // 60 row. Because the steps are uneven, the factor further down divides by the actual
            // interval instead of using a fixed 0.1.
            float test1 = 0;
            float test2 = 0;
            //Ermitteln der gamma_V_ausl in Abhängigkeit
            if (Utilities.CompareFloats3(pgamma_V_hA, 0.0f))
            {
                test1 = 0;
                test2 = -1;
            }

            if (pgamma_V_hA > 0.0f && pgamma_V_hA < 30)
            {
                test1 = 0;
                test2 = 30;
            }

            if (Utilities.CompareFloats3(pgamma_V_hA, 30))
            {
                test1 = 30;
                test2 = -1;
            }

            if (pgamma_V_hA > 30 && pgamma_V_hA < 45)
            {
                test1 = 30;
                test2 = 45;
            }

            if (Utilities.CompareFloats3(pgamma_V_hA, 45))
            {
                test1 = 45;
                test2 = -1;
            }

            if (pgamma_V_hA > 45 && pgamma_V_hA < 60)
            {
                test1 = 45;
                test2 = 60;
            }

            if (pgamma_V_hA >= 60)
            {
                test1 = 60;
                test2 = -1;
            }

            // Same row search as in Get_fF_h, against A2. A missing row yields zeros rather than
            // an error.
            P2Structures.P2TablesAppendix pTableHZuordnung = this.Get_P2TablesAppendix(m_Data.m_P2TableA2, pIncline, test1);
            if (test2 == -1)
            {
                this.Get_TableA4_5(pTableHZuordnung, pTableHZuordnung, pOrientation, out pValWinter, out pValSummer);
            }
            else
            {
                P2Structures.P2TablesAppendix pTableHZuordnung2 = this.Get_P2TablesAppendix(m_Data.m_P2TableA2, pIncline, test2);

                float pValWinter1;
                float pValSummer1;
                this.Get_TableA4_5(pTableHZuordnung, pTableHZuordnung, pOrientation, out pValWinter1, out pValSummer1);
                float pValWinter2;
                float pValSummer2;
                this.Get_TableA4_5(pTableHZuordnung2, pTableHZuordnung2, pOrientation, out pValWinter2, out pValSummer2);


                // For example, an angle of 40 selects 30 and 45, giving a factor of 10 / 15 ≈
                // 0.667, so the result lies two thirds of the way from the 30 row to the 45 row.
                float factor = (pgamma_V_hA - test1) / (test2 - test1);
                pValWinter = pValWinter1 + factor * (pValWinter2 - pValWinter1);
                pValSummer = pValSummer1 + factor * (pValSummer2 - pValSummer1);
            }
        }

	//Table A3
        public void Get_fF_f(float pgamma_V_vA, short pIncline, short pOrientation, out float pValSummer, out float pValWinter)
        {
            // Identical in structure to Get_fF_0 but reads table A3. It also has the 0, 30, 45 and
            // 60 grid and the incline-0 delegation to A1.
            if (m_Data.m_P2TableA3 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.Get_fF_f - F_f = 0 gesetzt.");

                pValWinter = 0;
                pValSummer = 0;
                return;
            }
            // Incline 0 is again served from A1 through Get_fF_h, so an A3 row for incline 0 is
            // never read.
            if (pIncline == 0)
            {
                this.Get_fF_h(pgamma_V_vA, pIncline, pOrientation, out pValSummer, out pValWinter);
                return;
            }

            float test1 = 0;
            float test2 = 0;
            //Ermitteln der gamma_V_ausl in Abhängigkeit
            if (Utilities.CompareFloats3(pgamma_V_vA, 0.0f))
            {
                test1 = 0;
                test2 = -1;
            }

            if (pgamma_V_vA > 0.0f && pgamma_V_vA < 30)
            {
                test1 = 0;
                test2 = 30;
            }

            if (Utilities.CompareFloats3(pgamma_V_vA, 30))
            {
                test1 = 30;
                test2 = -1;
            }

            if (pgamma_V_vA > 30 && pgamma_V_vA < 45)
            {
                test1 = 30;
                test2 = 45;
            }

            if (Utilities.CompareFloats3(pgamma_V_vA, 45))
            {
                test1 = 45;
                test2 = -1;
            }

            if (pgamma_V_vA > 45 && pgamma_V_vA < 60)
            {
                test1 = 45;
                test2 = 60;
            }

            if (pgamma_V_vA >= 60)
            {
                test1 = 60;
                test2 = -1;
            }

            P2Structures.P2TablesAppendix pTableHZuordnung = this.Get_P2TablesAppendix(m_Data.m_P2TableA3, pIncline, test1);
            if (test2 == -1)
            {
                this.Get_TableA4_5(pTableHZuordnung, pTableHZuordnung, pOrientation, out pValWinter, out pValSummer);
            }
            else
            {
                P2Structures.P2TablesAppendix pTableHZuordnung2 = this.Get_P2TablesAppendix(m_Data.m_P2TableA3, pIncline, test2);

                float pValWinter1;
                float pValSummer1;
                this.Get_TableA4_5(pTableHZuordnung, pTableHZuordnung, pOrientation, out pValWinter1, out pValSummer1);
                float pValWinter2;
                float pValSummer2;
                this.Get_TableA4_5(pTableHZuordnung2, pTableHZuordnung2, pOrientation, out pValWinter2, out pValSummer2);


                float factor = (pgamma_V_vA - test1) / (test2 - test1);
                pValWinter = pValWinter1 + factor * (pValWinter2 - pValWinter1);
                pValSummer = pValSummer1 + factor * (pValSummer2 - pValSummer1);
            }
        }

	//Table A_4_
        public void Get_fa(P0FenestrationSystem pFS, short pIncline, short pOrientation, out float pValSummer, out float pValWinter)
        {
            // Both seasons start as manual or timer-controlled. This remains the value when the
            // fenestration system has no shading system at all, so table A4 is then used for both
            // seasons.
            short control_summer = (short)P2Enums.ShadingDeviceControl.ManualOrTimerControlled;
            short control_winter = (short)P2Enums.ShadingDeviceControl.ManualOrTimerControlled;

            // A separate summer system only counts when the flag is set and the summer object
            // exists. In that case winter reads ShadingSystem when present and otherwise stays
            // uncontrolled.
            if (pFS.bDifferentShadingSystemsForWinterAndSummer == true && pFS.ShadingSystemSummer != null)
            {
                control_summer = pFS.ShadingSystemSummer.enumControlShadingDevice;
                if (pFS.ShadingSystem != null)
                    control_winter = pFS.ShadingSystem.enumControlShadingDevice;
            }
            else if (pFS.ShadingSystem != null)
            {
                control_summer = control_winter = pFS.ShadingSystem.enumControlShadingDevice;
            }

            //check if the tables are loaded
            if (m_Data.m_P2TableA4 == null || m_Data.m_P2TableA5 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.Get_fF_a - F_a = 0 gesetzt.");

                pValWinter = 0;
                pValSummer = 0;
                return;
            }

            // The season's control type picks the table: Automatically reads A5, and any other
            // value reads A4. Rows are matched by incline only, taking the first match in list
            // order.
            P2Structures.P2TablesAppendix pTableHZuordnung;
            if (control_winter == (short)P2Enums.ShadingDeviceControl.Automatically)
            {
                pTableHZuordnung = Get_P2TablesAppendix(m_Data.m_P2TableA5, pIncline);
            }
            else
            {
                pTableHZuordnung = Get_P2TablesAppendix(m_Data.m_P2TableA4, pIncline);
            }

            // Summer is resolved on its own, so winter and summer may come from different tables.
            // For example, a manual winter system and an automatic summer system read winter from
            // A4 and summer from A5.
            P2Structures.P2TablesAppendix pTableHZuordnung2;
            if (control_summer == (short)P2Enums.ShadingDeviceControl.Automatically)
            {
                pTableHZuordnung2 = Get_P2TablesAppendix(m_Data.m_P2TableA5, pIncline);
            }
            else
            {
                pTableHZuordnung2 = Get_P2TablesAppendix(m_Data.m_P2TableA4, pIncline);
            }

            // The winter row supplies only winter columns and the summer row only summer columns.
            // This is what lets the two seasons come from different tables in a single call.
            Get_TableA4_5(pTableHZuordnung, pTableHZuordnung2, pOrientation, out pValWinter, out pValSummer);
        }

        #region privat methods

        /// <summary>
        /// Linear search that returns the first row whose incline is equal and whose angle matches
        /// under Utilities.CompareFloats3. If rows are duplicated, the later ones are ignored.
        /// </summary>
        [ComVisible(false)]
        private P2Structures.P2TablesAppendix Get_P2TablesAppendix(List<P2Structures.P2TablesAppendix> pTable, short pIncline, float pgamma_V_lV_value)
        {
            foreach (P2Structures.P2TablesAppendix sP2TablesAppendix in pTable)
            {
                if (sP2TablesAppendix.sIncline == pIncline && Utilities.CompareFloats3(sP2TablesAppendix.fgamma, pgamma_V_lV_value))
                {
                    return sP2TablesAppendix;
                }
            }
            
            // Not finding a row is silent. A fresh row has every field at its default of 0, so the
            // callers turn a missing table entry into zero factors without a warning.
            return new P2Structures.P2TablesAppendix();
        }

        /// <summary>
        /// Overload for tables keyed only by incline, such as A4 and A5. The angle field of the
        /// rows is not checked here.
        /// </summary>
        [ComVisible(false)]
        private P2Structures.P2TablesAppendix Get_P2TablesAppendix(List<P2Structures.P2TablesAppendix> pTable, short pIncline)
        {
            foreach (P2Structures.P2TablesAppendix sP2TablesAppendix in pTable)
            {
                if (sP2TablesAppendix.sIncline == pIncline)
                {
                    return sP2TablesAppendix;
                }
            }
            // Same silent fallback as the other overload: an all-zero row when no incline matches.
            P2Structures.P2TablesAppendix pP2TableDef = new P2Structures.P2TablesAppendix();
            return pP2TableDef;
        }
        #endregion

        /// <summary>
        /// Maps a compass orientation to a table column. Opposite directions such as NE/NW, E/W and
        /// SE/SW share one column. Winter comes from the first row and summer from the second. An
        /// orientation not listed (P0Enums.Orientations Horizontal, NotDefined) yields 1 for both.
        /// </summary>
        private void Get_TableA4_5(P2Structures.P2TablesAppendix pTableHZuordnung, P2Structures.P2TablesAppendix pTableHZuordnung2, short pOrientation, out float pValWinter, out float pValSummer)
        {
            // Only the eight compass directions read the table. With an all-zero fallback row they
            // return 0, whereas an unlisted orientation value returns 1 from the default branch.
            switch (pOrientation)
            {
                case (short)P0Enums.Orientations.North:
                    pValWinter = pTableHZuordnung.pValNorth_winter;
                    pValSummer = pTableHZuordnung2.pValNorth_summer;
                    break;
                case (short)P0Enums.Orientations.NorthWest:
                    pValWinter = pTableHZuordnung.pValNE_NW_winter;
                    pValSummer = pTableHZuordnung2.pValNE_NW_summer;
                    break;
                case (short)P0Enums.Orientations.West:
                    pValWinter = pTableHZuordnung.pValE_W_winter;
                    pValSummer = pTableHZuordnung2.pValE_W_summer;
                    break;
                case (short)P0Enums.Orientations.SouthWest:
                    pValWinter = pTableHZuordnung.pValSE_SW_winter;
                    pValSummer = pTableHZuordnung2.pValSE_SW_summer;
                    break;
                case (short)P0Enums.Orientations.South:
                    pValWinter = pTableHZuordnung.pValSouth_winter;
                    pValSummer = pTableHZuordnung2.pValSouth_summer;
                    break;
                case (short)P0Enums.Orientations.SouthEast:
                    pValWinter = pTableHZuordnung.pValSE_SW_winter;
                    pValSummer = pTableHZuordnung2.pValSE_SW_summer;
                    break;
                case (short)P0Enums.Orientations.East:
                    pValWinter = pTableHZuordnung.pValE_W_winter;
                    pValSummer = pTableHZuordnung2.pValE_W_summer;
                    break;
                case (short)P0Enums.Orientations.NorthEast:
                    pValWinter = pTableHZuordnung.pValNE_NW_winter;
                    pValSummer = pTableHZuordnung2.pValNE_NW_summer;
                    break;
                default:
                    pValWinter = 1;
                    pValSummer = 1;
                    break;
            }
        }

        /// <summary>
        /// Picks a Table 3 value for a construction element. The row is the element type value used
        /// as a list index, and the column comes from the B value and, for floor-like types, a
        /// thermal resistance. As a side effect it writes the computed resistance into pCE.Fx.fRx,
        /// so the element holds the last value used. Several types have a fixed fallback that is
        /// returned, with a warning, when B is negative.
        /// </summary>
        public virtual float GetFx(DIN18599Building pBuilding, P0ConstructionElement pCE, short pConstructionElementType, float pB, float pU, string pZoneID)
        {
            // A missing Table 3 yields 1, which leaves the factor neutral instead of zeroing the
            // loss.
            if (m_Data.m_P2Table3 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.GetFx - Fx = 1 gesetzt.");

                return 1;
            }
            
            // The value -1 marks "no construction". CalculateRx treats anything below 0.01 as
            // missing and then uses its own surface resistance for the heat flow direction. When a
            // construction exists, the inner and outer surface resistances are summed and
            // subtracted as one value.
            float fRse = -1;
            if (pCE.Construction != null)
            {
                fRse = (float)(pCE.Construction.fR_se + pCE.Construction.fR_si);
            }

            // Every case indexes m_P2Table3 by the type value, so the list must contain a row at
            // each used type value in enumeration order. A shorter list throws
            // ArgumentOutOfRangeException.
            switch (pConstructionElementType)
            {
                case (short)CEnums.ConstructionElementTypes.wallTowardsAmbientNotVentilated:
                    return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                case (short)CEnums.ConstructionElementTypes.wallTowardsAmbientVentilated:
                    return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0; ;
                case (short)CEnums.ConstructionElementTypes.wallTowardsTerrain:
                    return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                case (short)CEnums.ConstructionElementTypes.wallToAdjacentBuilding:
                    return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                case (short)CEnums.ConstructionElementTypes.walAgainsttTerrain:
                    return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                // This type from the DINV18599_1 enumeration shares the window row, because the
                // index is the window type value, not the case label value.
                case (short)DINV18599_1.EN15193ConstructionElementType.WindowWithOpaqueParts:
                case (short)CEnums.ConstructionElementTypes.window:
                    return m_Data.m_P2Table3[(int)CEnums.ConstructionElementTypes.window].fValue0;
                case (short)CEnums.ConstructionElementTypes.doorOrWindowSurfaceWithCompleteSunshading:
                    return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                // Floor-like types follow one pattern. First the resistance is computed with the
                // heat flow direction of the type. Then the B bands are below 5, 5 to 10
                // inclusive, and above 10, each with two columns for a resistance of at most 1 or
                // above 1. Those bands map to fValue0/1, fValue2/3 and fValue4/5.
                case (short)CEnums.ConstructionElementTypes.floorToCrawlspace:
                    // A stored design value in fRx_design wins over the calculation. This result
                    // also overwrites pCE.Fx.fRx, so a value from an earlier call is replaced.
                    pCE.Fx.fRx = CalculateRx(pU, fRse, P2Enums.HeatFlowDirection.Down, pCE.Fx.fRx_design, false);
                    if (pCE.Fx.fRx < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0027");

                        return 0.45f;
                    }

                    // A negative B skips the table and returns this type's fixed fallback after
                    // warning 0005.
                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");

                            return 0.45f;
                    }
                    else if (pB < 5)
                    {
                        // For example, with U = 0.5, no construction and no design value,
                        // CalculateRx gives 1 / 0.5 − 0.21 = 1.79. That is above 1, so a B of 3
                        // returns fValue1.
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue1;
                    }
                    else if (pB <= 10)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue3;    
                    }
                    else
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue5;
                    }
                // Same band logic as floorToCrawlspace, but the resistance uses the horizontal
                // heat flow direction and the fallback value is 0.6.
                case (short)CEnums.ConstructionElementTypes.floorToTerrain:
                    pCE.Fx.fRx = CalculateRx(pU, fRse, P2Enums.HeatFlowDirection.Horizontal, pCE.Fx.fRx_design, false);
                    if (pCE.Fx.fRx < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0027");

                        return 0.6f;
                    }

                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");
                        return 0.6f;
                    }
                    else if (pB < 5)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue1;
                    }
                    else if (pB <= 10)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue3;
                    }
                    else
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue5;
                    }
                // Same pattern with downward heat flow and a fallback of 0.6.
                case (short)CEnums.ConstructionElementTypes.slabOnGround:
                    pCE.Fx.fRx = CalculateRx(pU, fRse, P2Enums.HeatFlowDirection.Down, pCE.Fx.fRx_design, false);
                    if (pCE.Fx.fRx < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0027");

                        return 0.6f;
                    }

                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");
                        return 0.6f;
                    }
                    else if (pB < 5)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue1;
                    }
                    else if (pB <= 10)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue3;
                    }
                    else
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue5;
                    }
                // Same pattern with downward heat flow and a fallback of 0.69.
                case (short)CEnums.ConstructionElementTypes.floorAgainstCrawlspaceOrUnconditionedRooms:
                    pCE.Fx.fRx = CalculateRx(pU, fRse, P2Enums.HeatFlowDirection.Down, pCE.Fx.fRx_design, false);
                    if (pCE.Fx.fRx < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0027");

                        return 0.69f;
                    }

                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");

                        return 0.69f;
                        
                    }
                    else if (pB < 5)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue1;
                    }
                    else if (pB <= 10)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue3;
                    }
                    else
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue5;
                    }
                // Wall types like this one use only the B bands: fValue0 below 5, fValue2 from 5
                // to 10 and fValue4 above 10. No resistance is calculated, so pCE.Fx.fRx is left
                // unchanged.
                case (short)CEnums.ConstructionElementTypes.outsideWallAgainstConditionedRoomsVentilated:
                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");
                        return 0.30f;
                    }
                    else if (pB < 5)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                    }
                    else if (pB <= 10)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                    }
                    else
                    {

                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                    }

                // Same B-only banding, with a fallback of 0.345 for a negative B.
                case (short)CEnums.ConstructionElementTypes.outsideWallAgainstConditionedRoomsNotVentilated:
                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");
                        return 0.3450f;
                    }
                    else if (pB < 5)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                    }
                    else if (pB <= 10)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                    }
                    else
                    {

                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                    }

                // Same B-only banding, with a fallback of 0.55.
                case (short)CEnums.ConstructionElementTypes.RetainingWallOrFloorAgainstConditionedRoomsVentiliert:
                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");
                        return 0.5500f;
                    }
                    else if (pB < 5)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                    }
                    else if (pB <= 10)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                    }
                    else
                    {

                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                    }

                // Same B-only banding, with a fallback of 0.7.
                case (short)CEnums.ConstructionElementTypes.wallOrCeilingTowardsUnconditionedBasement:
                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");
                        return 0.7f;
                    }
                    else if (pB < 5)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                    }
                    else if (pB <= 10)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                    }
                    else
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                    }

                // Uses the full resistance-dependent pattern with downward heat flow. A negative
                // resistance or a negative B both fall back to 0.55.
                case (short)CEnums.ConstructionElementTypes.floorOrCeilingToTerrace:
                    pCE.Fx.fRx = CalculateRx(pU, fRse, P2Enums.HeatFlowDirection.Down, pCE.Fx.fRx_design, false);
                    if (pCE.Fx.fRx < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0027");

                        return 0.55f;
                    }

                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");

                        return 0.55f;
                    }
                    else if (pB < 5)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue1;
                    }
                    else if (pB <= 10)
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue3;
                    }
                    else
                    {
                        if (pCE.Fx.fRx <= 1)
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                        else
                            return m_Data.m_P2Table3[(int)pConstructionElementType].fValue5;
                    }

                // B-only banding with a fallback of 0.25. Unlike the terrace case, no resistance
                // is computed.
                case (short)CEnums.ConstructionElementTypes.floorOrCeilingAgainstOutdoor:
                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");

                        return 0.25f;
                    }
                    else if (pB < 5)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                    }
                    else if (pB <= 10)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                    }
                    else
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                    }
                // B-only banding with a fallback of 0.2875 for a negative B.
                case (short)CEnums.ConstructionElementTypes.floorOrCeilingTowardsLowTemperatureSpace:
                    if (pB < 0)
                    {
                        if (m_AdditionalInterfaces.theEvents != null)
                            m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0005");

                        return 0.2875f;
                    }
                    else if (pB < 5)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                    }
                    else if (pB <= 10)
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue2;
                    }
                    else
                    {
                        return m_Data.m_P2Table3[(int)pConstructionElementType].fValue4;
                    }
                //Table3 - Note 5 - Window not allowed
                case (short)CEnums.ConstructionElementTypes.linearThermalBridge:
                // These types ignore B and U entirely and always read fValue0 of their own row.
                case (short)CEnums.ConstructionElementTypes.WindowIntegratedBoxShutter:
                case (short)CEnums.ConstructionElementTypes.roof:
                case (short)CEnums.ConstructionElementTypes.WindowInstallationJoint:
                    return m_Data.m_P2Table3[(int)pConstructionElementType].fValue0;
                //Table3 - Note 6 - Window not allowed
                case (short)CEnums.ConstructionElementTypes.PointThermalBridge:
                    // Point thermal bridges get a constant 1 and never read the table.
                    return 1;
                case (short)CEnums.ConstructionElementTypes.ThermalBridgeNullHeatLoss:
                    // A constant factor that does not depend on the table contents.
                    return 0.7f;

                // Any type not listed is left unreduced with a factor of 1, and no warning is
                // raised.
                default:
                    return 1;
            }
        }

        /// <summary>
        /// Returns the thermal resistance of the layers alone: 1/U minus the surface resistances,
        /// floored at 0.01. A design value above 0.0001 short-circuits the whole calculation.
        /// </summary>
        protected float CalculateRx(float pfU_value, float pfRse_value, DIN18599DataModel.DIN18599Enumerations.P2Enums.HeatFlowDirection pheatFlowDirection, float ruseValue, bool edgeInsulation)
        {
            // Any positive design value is returned as it is, so U and the surface resistances are
            // ignored for that element.
            if (ruseValue > 0.0001f)
                return ruseValue;
            float returnValue = 0.0f;
            // A U value near zero would make 1/U blow up, so 0 is returned instead. GetFx then
            // treats 0 as a resistance of at most 1.
            if (pfU_value < 0.0001f)
                return 0;
            // The summed surface resistance passed in from GetFx is used when it is at least 0.01.
            // The -1 marker for a missing construction, or a zero sum, drops into the defaults
            // below.
            float rsiValue = pfRse_value;
            // The defaults depend on the heat flow direction: 0.17 horizontal, 0.14 up and 0.21
            // down. With edgeInsulation set, 0.26 replaces whichever default was picked, but only
            // on this default path.
            if (pfRse_value < 0.01f)
            {
                switch (pheatFlowDirection)
                {
                    case P2Enums.HeatFlowDirection.Horizontal:
                        rsiValue = (float)0.17;
                        break;
                    case P2Enums.HeatFlowDirection.Up:
                        rsiValue = (float)0.14;
                        break;
                    case P2Enums.HeatFlowDirection.Down:
                        rsiValue = 0.21f;
                        break;
                    default:
                        rsiValue = 0.16999999f;
                        break;
                }
                if (edgeInsulation)
                    rsiValue = 0.26f;
            }


            // For example, U = 0.35 with the horizontal default gives 1 / 0.35 − 0.17 ≈ 2.687.
            returnValue = (1.0f / pfU_value) - rsiValue;
            // The floor keeps the result positive: a U of 10 with the down default would give
            // −0.11, but 0.01 is returned instead.
            if (returnValue < 0.01f)
                returnValue = 0.01f;

            return returnValue;
        }

        /// <summary>
        /// Reads one value from a three-level jagged array by table, row and column index. A
        /// missing array yields 1 with a warning.
        /// </summary>
        public float Get_fG_w(int pTable, int lRow1, int lRow2)
        {
            if (m_Data.m_arfG_w_13370 == null)
            {
                if (m_AdditionalInterfaces.theEvents != null)
                    m_AdditionalInterfaces.theEvents.TriggerWarning(40,
                        "MethodParameters_Error_0004",
                        "P2MethodParameters.Get_fQ_w - G_w = 1 gesetzt.");

                return 1;
            }

            // Indices outside 0–2 for the table and 0–3 for either row are silently replaced by 0
            // rather than rejected. For example, (5, 1, 7) reads [0][1][0].
            if (pTable < 0 || pTable > 2)
                pTable = 0;
            if (lRow1 < 0 || lRow1 > 3)
                lRow1 = 0;
            if (lRow2 < 0 || lRow2 > 3)
                lRow2 = 0;

            // The clamping assumes the stored arrays have at least 3 × 4 × 4 entries. Shorter
            // inner arrays would still throw IndexOutOfRangeException.
            return m_Data.m_arfG_w_13370[pTable][lRow1][lRow2];
        }

        #endregion

        #endregion
    }
    /// <summary>
    /// Container for the row types of the P2 tables. The class itself holds no data, and its nested
    /// classes are what the lists in DataTablesAndStructures hold.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2Structures
    {
        public P2Structures()
        {

        }

        #region P2Table3

        /// <summary>
        /// One Table 3 row, selected by list position in GetFx rather than by
        /// enumConstructionElementType. Only fValue0 to fValue5 are read by the code here.
        /// </summary>
        [Serializable]
        [ComVisible(true)]
        public class P2Table3
        {
            public P2Table3()
            {
            }

            /// <summary>
            /// Not compared during lookup. GetFx finds the row by its index in the list, so this
            /// field and the position can disagree without any error.
            /// </summary>
            public short enumConstructionElementType;
            /// <summary>
            /// Column layout as read by GetFx: fValue0/1 for B below 5, fValue2/3 for B from 5 to
            /// 10, and fValue4/5 for B above 10. The even column is used when the resistance is at
            /// most 1 or for B-only types, and the odd column when it is above 1.
            /// </summary>
            public float fValue0;
            public float fValue1;
            public float fValue2;
            public float fValue3;
            public float fValue4;
            public float fValue5;
            public float fValue6;
            public float fValue7;
            public float fValue8;
            public float fValue9;
            public float fValue10;
            public float fValue11;
            public float fValue12;
            public float fValue13;
            public float fValue14;
            public float fValue15;

            
        }
        #endregion

        #region P2Appendix

        /// <summary>
        /// One appendix row for tables A1 to A5: a lookup key made of incline and angle, followed
        /// by five summer and five winter factors by orientation. Opposite diagonal and east–west
        /// directions share one column.
        /// </summary>
        [Serializable]
        [ComVisible(true)]
        public class P2TablesAppendix
        {
            public P2TablesAppendix()
            {
            }

            /// <summary>
            /// Compared for exact equality in both row searches.
            /// </summary>
            public short sIncline;
            /// <summary>
            /// Compared through Utilities.CompareFloats3 against grid angles such as 0, 10 and 30.
            /// Rows in A4 and A5 are searched by incline alone, so this field is not read for them.
            /// </summary>
            public float fgamma;

            //SummerValues
            public float pValNorth_summer;
            /// <summary>
            /// Used for both north-east and north-west, as Get_TableA4_5 maps the two directions to
            /// this column.
            /// </summary>
            public float pValNE_NW_summer;
            public float pValE_W_summer;
            public float pValSE_SW_summer;
            public float pValSouth_summer;

            //WinterValues
            public float pValNorth_winter;
            /// <summary>
            /// Winter counterpart of the shared north-east/north-west column. It is read from the
            /// winter source row only.
            /// </summary>
            public float pValNE_NW_winter;
            public float pValE_W_winter;
            public float pValSE_SW_winter;
            public float pValSouth_winter;
        }
        #endregion

        #region Month-FX-Values

        /// <summary>
        /// Row type holding two identifiers and an array of values. No code in this file reads or
        /// creates it.
        /// </summary>
        [Serializable]
        [ComVisible(true)]
        public class MonthlyFXValues
        {
            public MonthlyFXValues()
            {
            }

            public string strID1;
            public string strID2;
            
            /// <summary>
            /// The array length is not fixed or checked here.
            /// </summary>
            public float[] fValues;

        }        

        #endregion
    }
}
