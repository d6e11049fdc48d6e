/*
 * Holds a flat set of yes/no switches, stored as independent bool fields behind plain get/set
 * properties, that callers read to decide which parts of a building report apply. No property
 * computes anything or checks another, so the switches are only as consistent as the code that
 * sets them. For example, IsResidential and IsNonResidential may both be true, and IsHeated stays
 * as set even when IsHeatedStatic or IsHeatedByAC changes. The class is marked ComVisible with an
 * AutoDual class interface, so COM clients can create it and reach each property through that
 * interface.
 */
namespace FenreRia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Xml.Serialization;

    /// <summary>
    /// ComVisible with ClassInterfaceType.AutoDual generates a class interface covering the public
    /// members, so adding, removing or reordering properties changes the interface that COM clients
    /// bind to.
    /// </summary>
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class ControlVariablesForChapterVisibilities : Object
    {
        /// <summary>
        /// Every switch field starts as false, the default for bool, and only the matching property
        /// setter changes it; no field is written anywhere else in this class.
        /// </summary>
        private bool _IsResidential;

        private bool _IsNonResidential;

        private bool _IsHeated;

        private bool _IsHeatedStatic;

        /// <summary>
        /// The AC heating switches form a general flag plus residential and non-residential
        /// variants, but none is derived from another; setting _IsHeatedByAC_Res leaves
        /// _IsHeatedByAC untouched.
        /// </summary>
        private bool _IsHeatedByAC;

        private bool _IsHeatedByAC_Res;

        private bool _IsHeatedByAC_NonRes;

        private bool _IsCooled;

        private bool _IsCooledStatic;

        /// <summary>
        /// Cooling mirrors the heating group: _IsCooledByAC and its _Res and _NonRes variants are
        /// stored separately and never combined by this class.
        /// </summary>
        private bool _IsCooledByAC;

        private bool _IsCooledByAC_Res;

        private bool _IsCooledByAC_NonRes;

        private bool _IsMechanicallyVentilated;

        private bool _HasHumdification;

        private bool _HasDHW;

        private bool _HasLighting;

        private bool _HasDistrictHeatingOrCooling;

        /// <summary>
        /// _HasRenewables is not computed from the PV, wind and CHP switches below it; setting any
        /// of those leaves this one at its current value.
        /// </summary>
        private bool _HasRenewables;

        private bool _HasRenewables_PV;

        private bool _HasRenewables_Wind;

        private bool _HasRenewables_CHP;

        private bool _HasEPC;




        /// <summary>
        /// The constructor sets nothing, so a new instance reports false for every switch until the
        /// caller sets them.
        /// </summary>
        public ControlVariablesForChapterVisibilities()
        {

        }


        public bool IsResidential
        {
            get
            {
                return this._IsResidential;
            }
            set
            {
                this._IsResidential = value;
            }
        }

        public bool IsNonResidential
        {
            get
            {
                return this._IsNonResidential;
            }
            set
            {
                this._IsNonResidential = value;
            }
        }

        /// <summary>
        /// IsHeated is a separate stored value, not the OR of IsHeatedStatic, IsHeatedByAC and its
        /// variants, so reading it tells only what the last caller assigned.
        /// </summary>
        public bool IsHeated
        {
            get
            {
                return this._IsHeated;
            }
            set
            {
                this._IsHeated = value;
            }
        }

        public bool IsHeatedStatic
        {
            get
            {
                return this._IsHeatedStatic;
            }
            set
            {
                this._IsHeatedStatic = value;
            }
        }


        public bool IsHeatedByAC
        {
            get
            {
                return this._IsHeatedByAC;
            }
            set
            {
                this._IsHeatedByAC = value;
            }
        }

        public bool IsHeatedByAC_Res
        {
            get
            {
                return this._IsHeatedByAC_Res;
            }
            set
            {
                this._IsHeatedByAC_Res = value;
            }
        }

        public bool IsHeatedByAC_NonRes
        {
            get
            {
                return this._IsHeatedByAC_NonRes;
            }
            set
            {
                this._IsHeatedByAC_NonRes = value;
            }
        }

        public bool IsCooled
        {
            get
            {
                return this._IsCooled;
            }
            set
            {
                this._IsCooled = value;
            }
        }

        public bool IsCooledStatic
        {
            get
            {
                return this._IsCooledStatic;
            }
            set
            {
                this._IsCooledStatic = value;
            }
        }
        


        public bool IsCooledByAC
        {
            get
            {
                return this._IsCooledByAC;
            }
            set
            {
                this._IsCooledByAC = value;
            }
        }

        public bool IsCooledByAC_Res
        {
            get
            {
                return this._IsCooledByAC_Res;
            }
            set
            {
                this._IsCooledByAC_Res = value;
            }
        }

        public bool IsCooledByAC_NonRes
        {
            get
            {
                return this._IsCooledByAC_NonRes;
            }
            set
            {
                this._IsCooledByAC_NonRes = value;
            }
        }

        public bool IsMechanicallyVentilated
        {
            get
            {
                return this._IsMechanicallyVentilated;
            }
            set
            {
                this._IsMechanicallyVentilated = value;
            }
        }

        public bool HasHumdification
        {
            get
            {
                return this._HasHumdification;
            }
            set
            {
                this._HasHumdification = value;
            }
        }

        public bool HasDHW
        {
            get
            {
                return this._HasDHW;
            }
            set
            {
                this._HasDHW = value;
            }
        }

        public bool HasLighting
        {
            get
            {
                return this._HasLighting;
            }
            set
            {
                this._HasLighting = value;
            }
        }

        /// <summary>
        /// One switch covers both district heating and district cooling; the class cannot record
        /// them apart.
        /// </summary>
        public bool HasDistrictHeatingOrCooling
        {
            get
            {
                return this._HasDistrictHeatingOrCooling;
            }
            set
            {
                this._HasDistrictHeatingOrCooling = value;
            }
        }

        public bool HasRenewables
        {
            get
            {
                return this._HasRenewables;
            }
            set
            {
                this._HasRenewables = value;
            }
        }

        public bool HasRenewables_PV
        {
            get
            {
                return this._HasRenewables_PV;
            }
            set
            {
                this._HasRenewables_PV = value;
            }
        }

        public bool HasRenewables_Wind
        {
            get
            {
                return this._HasRenewables_Wind;
            }
            set
            {
                this._HasRenewables_Wind = value;
            }
        }

        public bool HasRenewables_CHP
        {
            get
            {
                return this._HasRenewables_CHP;
            }
            set
            {
                this._HasRenewables_CHP = value;
            }
        }

        public bool HasEPC
        {
            get
            {
                return this._HasEPC;
            }
            set
            {
                this._HasEPC = value;
            }
        }
    }
}
