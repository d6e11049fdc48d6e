/*
 * Holds one store of monthly result series as public P0MonthlyValue fields, in the Qh/Wh, Qc/Wc
 * and Qw/Ww name families, plus single float fields. Every field is public and writable, so other
 * code fills the fields directly and then calls AddUp. AddUp passes the AddUp call on to each
 * monthly series. The float fields take no part in that step and keep whatever was assigned to
 * them, starting at zero.
 */
using DIN18599DataModel.P0GeneralModel;

namespace TorlaFen
{
    public class SystemsStore
    {
        /// <summary>
        /// Calls AddUp on every P0MonthlyValue field of the store, group by group. What that call
        /// does to the monthly values is decided inside P0MonthlyValue. A newly added monthly field
        /// takes part only if a matching call is also added here. Every field is created at
        /// construction, so a null is met only if a caller has reassigned a field to null.
        /// </summary>
        public void AddUp()
        {
            this.Qh_ce.AddUp();
            this.Qh_I_ce.AddUp();
            this.Qh_ce_aux.AddUp();

            this.Qh_d.AddUp();
            this.Qh_I_d.AddUp();
            this.Qh_d_aux.AddUp();

            this.Qh_s.AddUp();
            this.Qh_I_s.AddUp();
            this.Qh_s_aux.AddUp();

            this.Qh_outg.AddUp();
            this.Qh_sol.AddUp();

            this.Qh_g.AddUp();
            this.Qh_I_g.AddUp();
            this.Qh_g_aux.AddUp();

            this.Qh_f.AddUp();
            this.Wh_f.AddUp();

            // The Qc series follow the same pattern, with their aux series gathered at the end.
            // Qc_f_prod and the Qc_p/Wc_p pair have no Qh counterpart.
            this.Qc_ce.AddUp(); 

            this.Qc_d.AddUp(); 
            
            this.Qc_s.AddUp();

            this.Qc_g.AddUp();

            this.Qc_outg.AddUp();  // nur im Sommer, da das Lüftungssystem im Übergangsmonat und Winter und Systemen ohne Kühlung nicht benötigt wird!

            this.Qc_f.AddUp(); 
            this.Qc_f_prod.AddUp(); 

            this.Qc_p.AddUp();
            this.Wc_p.AddUp();

            this.Qc_ce_aux.AddUp();
            this.Qc_d_aux.AddUp();
            this.Qc_s_aux.AddUp();
            this.Qc_g_aux.AddUp();
            this.Qc_f_aux.AddUp(); 


            // The Qw series mirror the Qh series field for field, except that there is no ce stage
            // for Qw.
            this.Qw_d.AddUp();
            this.Qw_I_d.AddUp();
            this.Qw_d_aux.AddUp();
            
            this.Qw_s.AddUp();
            this.Qw_I_s.AddUp();
            this.Qw_s_aux.AddUp();

            this.Qw_outg.AddUp();
            this.Qw_sol.AddUp();

            this.Qw_g.AddUp();
            this.Qw_I_g.AddUp();
            this.Qw_g_aux.AddUp();

            this.Qw_f.AddUp();
            this.Ww_f.AddUp();
        }

        /// <summary>
        /// Each field gets its own new instance, so no two fields share one series and AddUp can
        /// run on a freshly built store.
        /// </summary>
        public P0MonthlyValue Qh_ce = new P0MonthlyValue();
        public P0MonthlyValue Qh_I_ce = new P0MonthlyValue();
        public P0MonthlyValue Qh_ce_aux = new P0MonthlyValue();


        public P0MonthlyValue Qh_d = new P0MonthlyValue();
        public P0MonthlyValue Qh_I_d = new P0MonthlyValue();
        public P0MonthlyValue Qh_d_aux = new P0MonthlyValue();

        public P0MonthlyValue Qh_s = new P0MonthlyValue();
        public P0MonthlyValue Qh_I_s = new P0MonthlyValue();
        public P0MonthlyValue Qh_s_aux = new P0MonthlyValue();

        public P0MonthlyValue Qh_outg = new P0MonthlyValue();
        public P0MonthlyValue Qh_sol = new P0MonthlyValue();

        public P0MonthlyValue Qh_g = new P0MonthlyValue();
        public P0MonthlyValue Qh_I_g = new P0MonthlyValue();
        public P0MonthlyValue Qh_g_aux = new P0MonthlyValue();

        public P0MonthlyValue Qh_f = new P0MonthlyValue();
        public P0MonthlyValue Wh_f = new P0MonthlyValue();


        public P0MonthlyValue Qc_ce = new P0MonthlyValue();  // only ce

        public P0MonthlyValue Qc_d = new P0MonthlyValue(); // all air treated by decentral technic

        public P0MonthlyValue Qc_s = new P0MonthlyValue();

        public P0MonthlyValue Qc_g = new P0MonthlyValue();

        public P0MonthlyValue Qc_outg = new P0MonthlyValue();   // nur im Sommer, da das Lüftungssystem im Übergangsmonat und Winter und Systemen ohne Kühlung nicht benötigt wird!

        public P0MonthlyValue Qc_f = new P0MonthlyValue();    // usually auf in Qc_outg included
        public P0MonthlyValue Qc_f_prod = new P0MonthlyValue();
        
        public P0MonthlyValue Qc_ce_aux = new P0MonthlyValue();
        public P0MonthlyValue Qc_d_aux = new P0MonthlyValue();
        public P0MonthlyValue Qc_s_aux = new P0MonthlyValue();
        public P0MonthlyValue Qc_g_aux = new P0MonthlyValue();
        public P0MonthlyValue Qc_f_aux = new P0MonthlyValue();    // usually auf in Qc_outg included


        

        public P0MonthlyValue Qc_p = new P0MonthlyValue(); // timeintegratedram/Schichtkühlung/capillaryrohre/betonkernaktivierung
        public P0MonthlyValue Wc_p = new P0MonthlyValue();


        public P0MonthlyValue Qw_d = new P0MonthlyValue();
        public P0MonthlyValue Qw_I_d = new P0MonthlyValue();
        public P0MonthlyValue Qw_d_aux = new P0MonthlyValue();

        public P0MonthlyValue Qw_s = new P0MonthlyValue();
        public P0MonthlyValue Qw_I_s = new P0MonthlyValue();
        public P0MonthlyValue Qw_s_aux = new P0MonthlyValue();

        public P0MonthlyValue Qw_outg = new P0MonthlyValue();
        public P0MonthlyValue Qw_sol = new P0MonthlyValue();

        public P0MonthlyValue Qw_g = new P0MonthlyValue();
        public P0MonthlyValue Qw_I_g = new P0MonthlyValue();
        public P0MonthlyValue Qw_g_aux = new P0MonthlyValue();

        public P0MonthlyValue Qw_f = new P0MonthlyValue();
        public P0MonthlyValue Ww_f = new P0MonthlyValue();


        /// <summary>
        /// These single values are not touched by AddUp. They start at zero and change only when
        /// other code assigns them.
        /// </summary>
        public float QI_w_d = 0;
        public float QI_w_s = 0;

        public float Qw_sol_aux = 0;
        public float Qw_sol_con = 0;

        public float QI_h_ce = 0;
        public float QI_h_d = 0;
        public float QI_s_d = 0;

        public float Qh_sol_aux = 0;
        public float Qh_sol_con = 0; 

        public float QI_h_g = 0;
        public float QI_w_g = 0;
        public float QI_rv_g = 0;

        public float Qrv_a_aux = 0; // eigentlich nach den 100 m3/hm2 in NA.a.1 Formel NA.a.1.11

        public float QI_rv_d = 0; // for rec after infiltration
        
        public float P_h_n = 0; // P_Hn
        public float P_w_n = 0;

        /// <summary>
        /// The fLh and fLw triples share the same V, S and A suffixes. All six default to zero, so
        /// code that reads them before assignment sees zero.
        /// </summary>
        public float fLh_V = 0; // nonlighting end ues befor convergence
        public float fLh_S = 0;
        public float fLh_A = 0;

        public float fLw_V = 0; // nonlighting end ues befor convergence
        public float fLw_S = 0;
        public float fLw_A = 0;

        public float fP_1 = 0;
    }

}
