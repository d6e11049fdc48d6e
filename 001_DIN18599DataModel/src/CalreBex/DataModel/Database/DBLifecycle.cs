using System;

namespace CalreBex.DataModel.Database
{
    [Serializable]
    public class DBLifecycle
    {
        /// <summary>
        /// Referenced by DBRechenwerttabelle.lifecycle as the reference service life.
        /// </summary>
        public string Code { get; set; }
        public string KG1 { get; set; }
        public string KG2 { get; set; }
        public string KG3 { get; set; }
        public string strName { get; set; }
        //max. oberer Grenzwert des Zeitbereichs der Nutzungsdauer
        public float Threshold { get; set; }
        //whether the Threshold refers to a GreaterThan or smaller than
        public bool a_GreaterThan { get; set; }
        /// <summary>
        /// Stated in this project's own naming as the number of replacements within 50 years.
        /// </summary>
        public int ReplaceIn50a { get; set; }

        public override string ToString()
        {
            return strName;
        }
    }
}
