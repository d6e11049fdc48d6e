/*
 * Holds one bin's heat pump results for heating and hot water as monthly series (P0MonthlyValue)
 * and single float values, and exposes them to COM and to XmlSerializer in a fixed element order.
 * The constructor seeds three lists of operating points named A, B, C and F, which the lookup
 * methods search by name. Reset and AddUp each walk the same 48 monthly series, calling Reset on
 * each, or AddUp or AddUpAverage; Reset also clears every operating point. The Points getter drops
 * earlier entries that share a name, so points read back from XML take the place of the seeded
 * ones. Binary serialization carries no values at all.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// P5812 Ergebnisse
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58ResultsHeatPumpPerBin : ISerializable
    {
        /// <summary>
        /// Single float values start at 0 and are not monthly series, so Reset and AddUp never
        /// change them. Only the property setters write them.
        /// </summary>
        private float m_ftheta_OperatingPoint_i = 0;

        /// <summary>
        /// Backs fP_es_sin_i, a float, while its neighbour fP_es_i is a monthly series. Both are
        /// written as XML elements, at Order 1290 and 1280.
        /// </summary>
        private float m_fP_es_sin_i = 0;

        private float m_fP_es_combi_i = 0;

        private float m_ftheta_oG = 0;

        private float m_ftheta_uG = 0;

        private float m_fm = 0;

        private float m_fn = 0;

        /// <summary>
        /// Backs fPhi_100, written at Order 300. Together with fTheta_sink, fm and fn it fills
        /// Orders 300 to 330, just before the public series fields at 340 to 370.
        /// </summary>
        private float m_fPhi_100 = 0;

        private float m_fTheta_sink = 0;

        /// <summary>
        /// A public field, not a property, but XmlSerializer writes public fields too, so it needs
        /// an Order like every other element. Once one member of a class uses Order, XmlSerializer
        /// requires it on all serialized members and throws when the serializer is created if one
        /// lacks it. Reset and AddUp do not touch this field or the next three.
        /// </summary>
        [XmlElement(Order = 340)]
        public P0MonthlyValue P_cor_cal = new P0MonthlyValue();

        /// <summary>
        /// Like P_cor_cal, this field is created at construction, so readers get an empty series
        /// rather than null until something fills it.
        /// </summary>
        [XmlElement(Order = 350)]
        public P0MonthlyValue fPhi_source_sink = new P0MonthlyValue();

        [XmlElement(Order = 360)]
        public P0MonthlyValue fCOP_source_sink = new P0MonthlyValue();

        [XmlElement(Order = 370)]
        public P0MonthlyValue fP_source_sink = new P0MonthlyValue();

        /// <summary>
        /// Each backing series gets its own instance here. The getters hand out that same object,
        /// so callers fill it in place. A setter swaps the object, and later Reset or AddUp calls
        /// then act on the new one.
        /// </summary>
        private P0MonthlyValue m_fQ_h_f_1_i = new P0MonthlyValue();

        private P0MonthlyValue m_fQ_h_outg_i = new P0MonthlyValue();

        private P0MonthlyValue m_fQ_h_outg_bu_i = new P0MonthlyValue();

        private P0MonthlyValue m_fQ_h_outg_sng = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_outg_combi_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_W_h_gen = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_g_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_g_s_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_g_WP_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_outg_WP_i = new P0MonthlyValue();
        
        /// <summary>
        /// Of the series that AddUp touches, this is the first one to get AddUpAverage instead of
        /// AddUp. All the other source-side series that AddUp handles use plain AddUp.
        /// </summary>
        private P0MonthlyValue m_ftheta_source_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_ft_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_ft_ON_h_g_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fw_h_i = new P0MonthlyValue();
        
        /// <summary>
        /// The t_op_prel, t_op_EVU and t_op_max series are serialized, but neither Reset nor AddUp
        /// touches them. Whoever computes them must also clear them before an instance is reused.
        /// </summary>
        private P0MonthlyValue m_t_op_prel_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_op_prel_min = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_op_prel_combi = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_op_EVU_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_op_EVU_min = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_op_EVU_combi = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_op_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_h_gen_op_sng_cor = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_gen_op_combi_max_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_w_gen_op_sng_cor = new P0MonthlyValue();
        
        private P0MonthlyValue m_fPhi_g_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fPhi_g_i_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_fPhi_g_i_combi = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_i_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_T_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_cor_i_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_pint = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_sin_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_combi_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_combi_cor_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_ff_pl_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fFC_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_f_1_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_outg_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_outg_sin_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_outg_combi_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_g_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_g_s_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_g_WP_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_w_g_aux_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fP_es_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fp_w_i = new P0MonthlyValue();

        private P0MonthlyValue m_fQ_rd_mot_w_g = new P0MonthlyValue();
        
        private P0MonthlyValue m_ft_ON_w_g_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fn_hours_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fw_w_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fPhi_g_w_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_w_t_i = new P0MonthlyValue();
        
        
        private P0MonthlyValue m_fCOP_w_t_sin_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_w_t_combi_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_C_eff_g_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fCOP_C_eff_s_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_ff_T_g_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_ff_T_s_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_outg_i_star = new P0MonthlyValue();
        
        /// <summary>
        /// HDH_theta_oG, HDH_theta_uG and DH_theta_uG are cleared and summed with AddUp. DH_bin,
        /// declared next to them, is serialized only.
        /// </summary>
        private P0MonthlyValue m_HDH_theta_oG = new P0MonthlyValue();
        
        private P0MonthlyValue m_HDH_theta_uG = new P0MonthlyValue();
        
        private P0MonthlyValue m_DH_theta_uG = new P0MonthlyValue();
        
        private P0MonthlyValue m_DH_bin = new P0MonthlyValue();
        
        private P0MonthlyValue m_w_time_i = new P0MonthlyValue();
        
        private P0MonthlyValue m_w_time_i_corr = new P0MonthlyValue();
        
        /// <summary>
        /// H_bin, H_bin_korr and H_bin_bu are not handled by Reset or AddUp. Only the setters and
        /// the calculation that fills them change their contents.
        /// </summary>
        private P0MonthlyValue m_H_bin = new P0MonthlyValue();
        
        private P0MonthlyValue m_H_bin_korr = new P0MonthlyValue();
        
        private P0MonthlyValue m_H_bin_bu = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_w_gen_op_sng = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_w_gen_op_combi = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_h_gen_op_combi = new P0MonthlyValue();
        
        private P0MonthlyValue m_fPhi_h_sng = new P0MonthlyValue();
        
        private P0MonthlyValue m_fPhi_g_i_min = new P0MonthlyValue();
        
        /// <summary>
        /// This group of source series (beta, COP and Phi per source value) sits at Orders 400 to
        /// 470 and is outside both Reset and AddUp.
        /// </summary>
        private P0MonthlyValue m_beta_hp_thetaSource = new P0MonthlyValue();
        
        private P0MonthlyValue m_COP_hp_thetaSource_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_COP_hp_thetaSource_min = new P0MonthlyValue();
        
        private P0MonthlyValue m_COP_hp_thetaSource = new P0MonthlyValue();
        
        private P0MonthlyValue m_beta_star_hp_thetaSource = new P0MonthlyValue();
        
        private P0MonthlyValue m_delta_t_op_EVU = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_gen_op_combi = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_outg_sin_min = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_outg_sin_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_fQ_h_outg_sng_prel = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_h_gen_op_sng = new P0MonthlyValue();
        
        private P0MonthlyValue m_Phi_hp_thetaSource_max = new P0MonthlyValue();
        
        private P0MonthlyValue m_Phi_hp_thetaSource_min = new P0MonthlyValue();
        
        private P0MonthlyValue m_t_h_gen_op = new P0MonthlyValue();
        
        private P0MonthlyValue m_Phi_hp_thetaSource_sng = new P0MonthlyValue();
        
        /// <summary>
        /// Backs fKappa_bu_h, whose Order of 245 places it after w_time_i_corr (240) and before
        /// fPhi_100 (300) in the XML, far from where it is declared.
        /// </summary>
        private P0MonthlyValue m_fKappa_bu_h = new P0MonthlyValue();

        /// <summary>
        /// XmlSerializer writes elements sorted by Order, not by declaration. So fQ_h_outg_i (1000)
        /// and fQ_h_outg_i_star (1010) come before this one (1090). A new element must get an Order
        /// value that puts it where it belongs in the sequence.
        /// </summary>
        [XmlElement(Order = 1090)]
        public P0MonthlyValue fQ_h_f_1_i
        {
            get { return m_fQ_h_f_1_i; }
            set { m_fQ_h_f_1_i = value; }
        }
        [XmlElement(Order = 1000)]
        public P0MonthlyValue fQ_h_outg_i
        {
            get { return m_fQ_h_outg_i; }
            set { m_fQ_h_outg_i = value; }
        }
        [XmlElement(Order = 1070)]
        public P0MonthlyValue fQ_h_outg_bu_i
        {
            get { return m_fQ_h_outg_bu_i; }
            set { m_fQ_h_outg_bu_i = value; }
        }
        [XmlElement(Order = 1050)]
        public P0MonthlyValue fQ_h_outg_sng
        {
            get { return m_fQ_h_outg_sng; }
            set { m_fQ_h_outg_sng = value; }
        }
        [XmlElement(Order = 1060)]
        public P0MonthlyValue fQ_h_outg_combi_i
        {
            get { return m_fQ_h_outg_combi_i; }
            set { m_fQ_h_outg_combi_i = value; }
        }
        [XmlElement(Order = 1100)]
        public P0MonthlyValue W_h_gen
        {
            get { return m_W_h_gen; }
            set { m_W_h_gen = value; }
        }
        [XmlElement(Order = 1110)]
        public P0MonthlyValue fQ_h_g_i
        {
            get { return m_fQ_h_g_i; }
            set { m_fQ_h_g_i = value; }
        }
        [XmlElement(Order = 1120)]
        public P0MonthlyValue fQ_h_g_s_i
        {
            get { return m_fQ_h_g_s_i; }
            set { m_fQ_h_g_s_i = value; }
        }
        [XmlElement(Order = 1130)]
        public P0MonthlyValue fQ_h_g_WP_i
        {
            get { return m_fQ_h_g_WP_i; }
            set { m_fQ_h_g_WP_i = value; }
        }
        [XmlElement(Order = 1080)]
        public P0MonthlyValue fQ_h_outg_WP_i
        {
            get { return m_fQ_h_outg_WP_i; }
            set { m_fQ_h_outg_WP_i = value; }
        }
        /// <summary>
        /// Order 100 is the lowest value in the class, so this float is the first element written.
        /// ftheta_uG (110) comes before ftheta_oG (120), even though it is declared after it.
        /// </summary>
        [XmlElement(Order = 100)]
        public float ftheta_OperatingPoint_i
        {
            get { return m_ftheta_OperatingPoint_i; }
            set { m_ftheta_OperatingPoint_i = value; }
        }
        [XmlElement(Order = 120)]
        public float ftheta_oG
        {
            get { return m_ftheta_oG; }
            set { m_ftheta_oG = value; }
        }
        [XmlElement(Order = 110)]
        public float ftheta_uG
        {
            get { return m_ftheta_uG; }
            set { m_ftheta_uG = value; }
        }
        /// <summary>
        /// Its series is combined with AddUpAverage, while ft_i just below uses AddUp.
        /// </summary>
        [XmlElement(Order = 130)]
        public P0MonthlyValue ftheta_source_i
        {
            get { return m_ftheta_source_i; }
            set { m_ftheta_source_i = value; }
        }
        [XmlElement(Order = 140)]
        public P0MonthlyValue ft_i
        {
            get { return m_ft_i; }
            set { m_ft_i = value; }
        }
        /// <summary>
        /// Order 880 puts it with the t_… operating-time series (710 to 900), not next to the
        /// properties declared around it.
        /// </summary>
        [XmlElement(Order = 880)]
        public P0MonthlyValue ft_ON_h_g_i
        {
            get { return m_ft_ON_h_g_i; }
            set { m_ft_ON_h_g_i = value; }
        }
        [XmlElement(Order = 160)]
        public P0MonthlyValue HDH_theta_oG
        {
            get { return m_HDH_theta_oG; }
            set { m_HDH_theta_oG = value; }
        }
        [XmlElement(Order = 150)]
        public P0MonthlyValue HDH_theta_uG
        {
            get { return m_HDH_theta_uG; }
            set { m_HDH_theta_uG = value; }
        }
        [XmlElement(Order = 170)]
        public P0MonthlyValue DH_theta_uG
        {
            get { return m_DH_theta_uG; }
            set { m_DH_theta_uG = value; }
        }
        [XmlElement(Order = 180)]
        public P0MonthlyValue DH_bin
        {
            get { return m_DH_bin; }
            set { m_DH_bin = value; }
        }
        [XmlElement(Order = 220)]
        public P0MonthlyValue fw_h_i
        {
            get { return m_fw_h_i; }
            set { m_fw_h_i = value; }
        }
        [XmlElement(Order = 230)]
        public P0MonthlyValue w_time_i
        {
            get { return m_w_time_i; }
            set { m_w_time_i = value; }
        }
        [XmlElement(Order = 240)]
        public P0MonthlyValue w_time_i_corr
        {
            get { return m_w_time_i_corr; }
            set { m_w_time_i_corr = value; }
        }
        [XmlElement(Order = 190)]
        public P0MonthlyValue H_bin
        {
            get { return m_H_bin; }
            set { m_H_bin = value; }
        }
        [XmlElement(Order = 200)]
        public P0MonthlyValue H_bin_korr
        {
            get { return m_H_bin_korr; }
            set { m_H_bin_korr = value; }
        }
        [XmlElement(Order = 210)]
        public P0MonthlyValue H_bin_bu
        {
            get { return m_H_bin_bu; }
            set { m_H_bin_bu = value; }
        }
        /// <summary>
        /// This getter and setter use this., which is only a matter of style: like the other
        /// properties, they read and write the backing field directly.
        /// </summary>
        [XmlElement(Order = 710)]
        public P0MonthlyValue t_op_prel_max
        {
            get { return this.m_t_op_prel_max; }
            set { this.m_t_op_prel_max = value; }
        }
        [XmlElement(Order = 720)]
        public P0MonthlyValue t_op_prel_min
        {
            get { return m_t_op_prel_min; }
            set { m_t_op_prel_min = value; }
        }
        [XmlElement(Order = 730)]
        public P0MonthlyValue t_op_prel_combi
        {
            get { return m_t_op_prel_combi; }
            set { m_t_op_prel_combi = value; }
        }
        [XmlElement(Order = 740)]
        public P0MonthlyValue t_op_EVU_max
        {
            get { return m_t_op_EVU_max; }
            set { m_t_op_EVU_max = value; }
        }
        [XmlElement(Order = 750)]
        public P0MonthlyValue t_op_EVU_min
        {
            get { return m_t_op_EVU_min; }
            set { m_t_op_EVU_min = value; }
        }
        [XmlElement(Order = 760)]
        public P0MonthlyValue t_op_EVU_combi
        {
            get { return m_t_op_EVU_combi; }
            set { m_t_op_EVU_combi = value; }
        }
        [XmlElement(Order = 780)]
        public P0MonthlyValue t_op_max
        {
            get { return m_t_op_max; }
            set { m_t_op_max = value; }
        }
        [XmlElement(Order = 830)]
        public P0MonthlyValue t_h_gen_op_sng_cor
        {
            get { return m_t_h_gen_op_sng_cor; }
            set { m_t_h_gen_op_sng_cor = value; }
        }
        [XmlElement(Order = 790)]
        public P0MonthlyValue t_gen_op_combi_max_i
        {
            get { return m_t_gen_op_combi_max_i; }
            set { m_t_gen_op_combi_max_i = value; }
        }
        [XmlElement(Order = 850)]
        public P0MonthlyValue t_w_gen_op_sng_cor
        {
            get { return m_t_w_gen_op_sng_cor; }
            set { m_t_w_gen_op_sng_cor = value; }
        }
        [XmlElement(Order = 840)]
        public P0MonthlyValue t_w_gen_op_sng
        {
            get { return m_t_w_gen_op_sng; }
            set { m_t_w_gen_op_sng = value; }
        }
        [XmlElement(Order = 860)]
        public P0MonthlyValue t_w_gen_op_combi
        {
            get { return m_t_w_gen_op_combi; }
            set { m_t_w_gen_op_combi = value; }
        }
        [XmlElement(Order = 810)]
        public P0MonthlyValue t_h_gen_op_combi
        {
            get { return m_t_h_gen_op_combi; }
            set { m_t_h_gen_op_combi = value; }
        }
        [XmlElement(Order = 480)]
        public P0MonthlyValue fPhi_h_sng
        {
            get { return m_fPhi_h_sng; }
            set { m_fPhi_h_sng = value; }
        }
        [XmlElement(Order = 490)]
        public P0MonthlyValue fPhi_g_i
        {
            get { return m_fPhi_g_i; }
            set { m_fPhi_g_i = value; }
        }
        [XmlElement(Order = 510)]
        public P0MonthlyValue fCOP_i
        {
            get { return m_fCOP_i; }
            set { m_fCOP_i = value; }
        }
        [XmlElement(Order = 520)]
        public P0MonthlyValue fCOP_T_i
        {
            get { return m_fCOP_T_i; }
            set { m_fCOP_T_i = value; }
        }
        [XmlElement(Order = 530)]
        public P0MonthlyValue fCOP_pint
        {
            get { return m_fCOP_pint; }
            set { m_fCOP_pint = value; }
        }
        [XmlElement(Order = 540)]
        public P0MonthlyValue fCOP_i_max
        {
            get { return m_fCOP_i_max; }
            set { m_fCOP_i_max = value; }
        }
        [XmlElement(Order = 550)]
        public P0MonthlyValue fCOP_cor_i_max
        {
            get { return m_fCOP_cor_i_max; }
            set { m_fCOP_cor_i_max = value; }
        }
        [XmlElement(Order = 560)]
        public P0MonthlyValue fCOP_sin_i
        {
            get { return m_fCOP_sin_i; }
            set { m_fCOP_sin_i = value; }
        }
        [XmlElement(Order = 570)]
        public P0MonthlyValue fCOP_combi_i
        {
            get { return m_fCOP_combi_i; }
            set { m_fCOP_combi_i = value; }
        }
        [XmlElement(Order = 580)]
        public P0MonthlyValue fCOP_combi_cor_i
        {
            get { return m_fCOP_combi_cor_i; }
            set { m_fCOP_combi_cor_i = value; }
        }
        /// <summary>
        /// fPhi_g_i_max, fPhi_g_i_min and fPhi_g_i_combi are serialized but outside Reset and
        /// AddUp, unlike fPhi_g_i itself.
        /// </summary>
        [XmlElement(Order = 380)]
        public P0MonthlyValue fPhi_g_i_max
        {
            get { return m_fPhi_g_i_max; }
            set { m_fPhi_g_i_max = value; }
        }
        [XmlElement(Order = 390)]
        public P0MonthlyValue fPhi_g_i_min
        {
            get { return m_fPhi_g_i_min; }
            set { m_fPhi_g_i_min = value; }
        }
        [XmlElement(Order = 400)]
        public P0MonthlyValue beta_hp_thetaSource
        {
            get { return m_beta_hp_thetaSource; }
            set { m_beta_hp_thetaSource = value; }
        }
        [XmlElement(Order = 410)]
        public P0MonthlyValue COP_hp_thetaSource_max
        {
            get { return m_COP_hp_thetaSource_max; }
            set { m_COP_hp_thetaSource_max = value; }
        }
        [XmlElement(Order = 420)]
        public P0MonthlyValue COP_hp_thetaSource_min
        {
            get { return m_COP_hp_thetaSource_min; }
            set { m_COP_hp_thetaSource_min = value; }
        }
        [XmlElement(Order = 430)]
        public P0MonthlyValue COP_hp_thetaSource
        {
            get { return m_COP_hp_thetaSource; }
            set { m_COP_hp_thetaSource = value; }
        }
        [XmlElement(Order = 440)]
        public P0MonthlyValue beta_star_hp_thetaSource
        {
            get { return m_beta_star_hp_thetaSource; }
            set { m_beta_star_hp_thetaSource = value; }
        }
        [XmlElement(Order = 770)]
        public P0MonthlyValue delta_t_op_EVU
        {
            get { return m_delta_t_op_EVU; }
            set { m_delta_t_op_EVU = value; }
        }
        [XmlElement(Order = 800)]
        public P0MonthlyValue t_gen_op_combi
        {
            get { return m_t_gen_op_combi; }
            set { m_t_gen_op_combi = value; }
        }
        [XmlElement(Order = 1020)]
        public P0MonthlyValue fQ_h_outg_sin_min
        {
            get { return m_fQ_h_outg_sin_min; }
            set { m_fQ_h_outg_sin_min = value; }
        }
        [XmlElement(Order = 1030)]
        public P0MonthlyValue fQ_h_outg_sin_max
        {
            get { return m_fQ_h_outg_sin_max; }
            set { m_fQ_h_outg_sin_max = value; }
        }
        [XmlElement(Order = 1040)]
        public P0MonthlyValue fQ_h_outg_sng_prel
        {
            get { return m_fQ_h_outg_sng_prel; }
            set { m_fQ_h_outg_sng_prel = value; }
        }
        [XmlElement(Order = 820)]
        public P0MonthlyValue t_h_gen_op_sng
        {
            get { return m_t_h_gen_op_sng; }
            set { m_t_h_gen_op_sng = value; }
        }
        [XmlElement(Order = 450)]
        public P0MonthlyValue Phi_hp_thetaSource_max
        {
            get { return m_Phi_hp_thetaSource_max; }
            set { m_Phi_hp_thetaSource_max = value; }
        }
        [XmlElement(Order = 460)]
        public P0MonthlyValue Phi_hp_thetaSource_min
        {
            get { return m_Phi_hp_thetaSource_min; }
            set { m_Phi_hp_thetaSource_min = value; }
        }
        [XmlElement(Order = 870)]
        public P0MonthlyValue t_h_gen_op
        {
            get { return m_t_h_gen_op; }
            set { m_t_h_gen_op = value; }
        }
        [XmlElement(Order = 470)]
        public P0MonthlyValue Phi_hp_thetaSource_sng
        {
            get { return m_Phi_hp_thetaSource_sng; }
            set { m_Phi_hp_thetaSource_sng = value; }
        }
        [XmlElement(Order = 500)]
        public P0MonthlyValue fPhi_g_i_combi
        {
            get { return m_fPhi_g_i_combi; }
            set { m_fPhi_g_i_combi = value; }
        }
        [XmlElement(Order = 590)]
        public P0MonthlyValue ff_pl_i
        {
            get { return m_ff_pl_i; }
            set { m_ff_pl_i = value; }
        }
        [XmlElement(Order = 600)]
        public P0MonthlyValue fFC_i
        {
            get { return m_fFC_i; }
            set { m_fFC_i = value; }
        }
        [XmlElement(Order = 1230)]
        public P0MonthlyValue fQ_w_f_1_i
        {
            get { return m_fQ_w_f_1_i; }
            set { m_fQ_w_f_1_i = value; }
        }
        [XmlElement(Order = 1200)]
        public P0MonthlyValue fQ_w_outg_i
        {
            get { return m_fQ_w_outg_i; }
            set { m_fQ_w_outg_i = value; }
        }
        [XmlElement(Order = 1210)]
        public P0MonthlyValue fQ_w_outg_sin_i
        {
            get { return m_fQ_w_outg_sin_i; }
            set { m_fQ_w_outg_sin_i = value; }
        }
        [XmlElement(Order = 1220)]
        public P0MonthlyValue fQ_w_outg_combi_i
        {
            get { return m_fQ_w_outg_combi_i; }
            set { m_fQ_w_outg_combi_i = value; }
        }
        [XmlElement(Order = 1240)]
        public P0MonthlyValue fQ_w_g_i
        {
            get { return m_fQ_w_g_i; }
            set { m_fQ_w_g_i = value; }
        }
        [XmlElement(Order = 1250)]
        public P0MonthlyValue fQ_w_g_s_i
        {
            get { return m_fQ_w_g_s_i; }
            set { m_fQ_w_g_s_i = value; }
        }
        [XmlElement(Order = 1260)]
        public P0MonthlyValue fQ_w_g_WP_i
        {
            get { return m_fQ_w_g_WP_i; }
            set { m_fQ_w_g_WP_i = value; }
        }
        [XmlElement(Order = 1270)]
        public P0MonthlyValue fQ_w_g_aux_i
        {
            get { return m_fQ_w_g_aux_i; }
            set { m_fQ_w_g_aux_i = value; }
        }
        /// <summary>
        /// fP_es_i is a monthly series that Reset clears and AddUp combines with AddUpAverage. The
        /// two properties after it are plain floats that neither method touches.
        /// </summary>
        [XmlElement(Order = 1280)]
        public P0MonthlyValue fP_es_i
        {
            get { return m_fP_es_i; }
            set { m_fP_es_i = value; }
        }
        [XmlElement(Order = 1290)]
        public float fP_es_sin_i
        {
            get { return m_fP_es_sin_i; }
            set { m_fP_es_sin_i = value; }
        }
        [XmlElement(Order = 1300)]
        public float fP_es_combi_i
        {
            get { return m_fP_es_combi_i; }
            set { m_fP_es_combi_i = value; }
        }
        [XmlElement(Order = 1310)]
        public P0MonthlyValue fp_w_i
        {
            get { return m_fp_w_i; }
            set { m_fp_w_i = value; }
        }
        [XmlElement(Order = 1320)]
        public P0MonthlyValue fQ_rd_mot_w_g
        {
            get { return m_fQ_rd_mot_w_g; }
            set { m_fQ_rd_mot_w_g = value; }
        }
        [XmlElement(Order = 890)]
        public P0MonthlyValue ft_ON_w_g_i
        {
            get { return m_ft_ON_w_g_i; }
            set { m_ft_ON_w_g_i = value; }
        }
        /// <summary>
        /// fn_hours_i is summed with AddUp, while the hot water ratio and COP series around it use
        /// AddUpAverage.
        /// </summary>
        [XmlElement(Order = 900)]
        public P0MonthlyValue fn_hours_i
        {
            get { return m_fn_hours_i; }
            set { m_fn_hours_i = value; }
        }
        [XmlElement(Order = 1330)]
        public P0MonthlyValue fw_w_i
        {
            get { return m_fw_w_i; }
            set { m_fw_w_i = value; }
        }
        [XmlElement(Order = 1340)]
        public P0MonthlyValue fPhi_g_w_i
        {
            get { return m_fPhi_g_w_i; }
            set { m_fPhi_g_w_i = value; }
        }
        [XmlElement(Order = 1350)]
        public P0MonthlyValue fCOP_w_t_i
        {
            get { return m_fCOP_w_t_i; }
            set { m_fCOP_w_t_i = value; }
        }
        [XmlElement(Order = 1360)]
        public P0MonthlyValue fCOP_w_t_sin_i
        {
            get { return m_fCOP_w_t_sin_i; }
            set { m_fCOP_w_t_sin_i = value; }
        }
        [XmlElement(Order = 1370)]
        public P0MonthlyValue fCOP_w_t_combi_i
        {
            get { return m_fCOP_w_t_combi_i; }
            set { m_fCOP_w_t_combi_i = value; }
        }
        [XmlElement(Order = 1380)]
        public P0MonthlyValue fCOP_C_eff_g_i
        {
            get { return m_fCOP_C_eff_g_i; }
            set { m_fCOP_C_eff_g_i = value; }
        }
        [XmlElement(Order = 1390)]
        public P0MonthlyValue fCOP_C_eff_s_i
        {
            get { return m_fCOP_C_eff_s_i; }
            set { m_fCOP_C_eff_s_i = value; }
        }
        [XmlElement(Order = 1400)]
        public P0MonthlyValue ff_T_g_i
        {
            get { return m_ff_T_g_i; }
            set { m_ff_T_g_i = value; }
        }
        [XmlElement(Order = 1410)]
        public P0MonthlyValue ff_T_s_i
        {
            get { return m_ff_T_s_i; }
            set { m_ff_T_s_i = value; }
        }
        /// <summary>
        /// Declared near the end, but Order 1010 writes it right after fQ_h_outg_i (1000). It is
        /// summed with AddUp.
        /// </summary>
        [XmlElement(Order = 1010)]
        public P0MonthlyValue fQ_h_outg_i_star
        {
            get { return m_fQ_h_outg_i_star; }
            set { m_fQ_h_outg_i_star = value; }
        }
        [XmlElement(Order = 245)]
        public P0MonthlyValue fKappa_bu_h
        {
            get { return this.m_fKappa_bu_h; }
            set { this.m_fKappa_bu_h = value; }
        }

        /// <summary>
        /// fm and fn are floats at Orders 320 and 330, so they are written after fTheta_sink (310)
        /// and before the P_cor_cal field (340).
        /// </summary>
        [XmlElement(Order = 320)]
        public float fm
        {
            get { return m_fm; }
            set { m_fm = value; }
        }
        [XmlElement(Order = 330)]
        public float fn
        {
            get { return m_fn; }
            set { m_fn = value; }
        }
        [XmlElement(Order = 300)]
        public float fPhi_100
        {
            get { return m_fPhi_100; }
            set { m_fPhi_100 = value; }
        }
        [XmlElement(Order = 310)]
        public float fTheta_sink
        {
            get { return m_fTheta_sink; }
            set { m_fTheta_sink = value; }
        }

        /// <summary>
        /// Only the private PC_nTn property gives access to this list. XmlSerializer writes public
        /// members only, so these points are never serialized. After XML loading they hold the four
        /// points the constructor seeded, and any values on them have been lost.
        /// </summary>
        private List<P58ResultsHeatPumpPerBin14825> m_lstPC_nTn = new List<P58ResultsHeatPumpPerBin14825>();

        /// <summary>
        /// Same as the list above, with its own set of A, B, C and F point objects, so the two
        /// lists never share an instance. AddUp does not touch either list.
        /// </summary>
        private List<P58ResultsHeatPumpPerBin14825> m_lstPC_mTn = new List<P58ResultsHeatPumpPerBin14825>();

        /// <summary>
        /// Private, so it is not part of the AutoDual COM interface. It lets the constructor, P_nTn
        /// and Reset reach the list.
        /// </summary>
        [ComVisible(false)]
        private List<P58ResultsHeatPumpPerBin14825> PC_nTn { get { return m_lstPC_nTn; } set { m_lstPC_nTn = value; } }

        [ComVisible(false)]
        private List<P58ResultsHeatPumpPerBin14825> PC_mTn { get { return m_lstPC_mTn; } set { m_lstPC_mTn = value; } }

        /// <summary>
        /// Operating Points
        /// </summary>
        private List<P58ResultsHeatPumpPerBin14825> m_lstPoints = new List<P58ResultsHeatPumpPerBin14825>();

        /// <summary>
        /// The only point list that is serialized, and with Order 9310 it is written last.
        /// ComVisible(false) keeps the generic List out of the COM class interface.
        /// </summary>
        [ComVisible(false)]
        [XmlElement(Order = 9310)]
        public List<P58ResultsHeatPumpPerBin14825> Points
        {
            // Every read first drops duplicate point names, which can replace m_lstPoints with a
            // new list. Any reference taken from an earlier read may then be a different object
            // from the one held now.
            get { RemoveReplacedPoints(); return m_lstPoints; }
            // Assigning null is accepted. RemoveReplacedPoints then returns early and the getter
            // hands back null, so P and Reset would then fail on the null list.
            set { m_lstPoints = value; }
        }

        /// <summary>
        /// Keeps only the last entry for each point name, so points read back from XML replace
        /// the default points created by the constructor.
        /// </summary>
        private void RemoveReplacedPoints()
        {
            // When there is no duplicate name, including an empty list, the list object is kept
            // unchanged. The rebuild below only runs when at least one strPoint occurs twice.
            if (m_lstPoints == null || m_lstPoints.Select(item => item.strPoint).Distinct().Count() == m_lstPoints.Count)
                return;
            // The old list goes into a local first, so the lambda below keeps searching the
            // original entries while m_lstPoints is replaced.
            List<P58ResultsHeatPumpPerBin14825> lst = m_lstPoints;
            // An entry survives only if it is the last one with its name. For example,
            // [A,B,C,F,A,B] keeps index 2 (C), 3 (F), 4 (A) and 5 (B), giving [C,F,A,B]. The order
            // of the result follows the last occurrences, so seeded points that were not reloaded
            // move to the front. The cost grows with the square of the count, which is small for
            // four points.
            m_lstPoints = lst.Where((item, i) => lst.FindLastIndex(other => other.strPoint == item.strPoint) == i).ToList();
        }

        /// <summary>
        /// Rechenpunkt nach Stunden
        /// </summary>
        /// <param name="strPoint"></param>
        /// <returns></returns>
        public P58ResultsHeatPumpPerBin14825 P_nTn(string strPoint)
        {
            // List.Find returns null when no point carries this name, so callers must check for
            // null. After binary deserialization the list is empty, and every lookup then returns
            // null.
            P58ResultsHeatPumpPerBin14825 pc = PC_nTn.Find(item => item.strPoint == strPoint);

            return pc;
        }

        /// <summary>
        /// Rechenpunkt nach Monaten
        /// </summary>
        /// <param name="strPoint"></param>
        /// <returns></returns>
        public P58ResultsHeatPumpPerBin14825 P_mTn(string strPoint)
        {
            // Searches the second private list in the same way. A name is matched by exact,
            // case-sensitive string equality on strPoint.
            P58ResultsHeatPumpPerBin14825 pc = PC_mTn.Find(item => item.strPoint == strPoint);

            return pc;
        }

        /// <summary>
        /// Rechenpunkt
        /// </summary>
        /// <param name="strPoint"></param>
        /// <returns></returns>
        public P58ResultsHeatPumpPerBin14825 P(string strPoint)
        {
            // Goes through the Points getter, so duplicates are removed before the search. With
            // reloaded XML points, the reloaded entry is found instead of the seeded default.
            P58ResultsHeatPumpPerBin14825 pc = Points.Find(item => item.strPoint == strPoint);

            return pc;
        }

        /// <summary>
        /// Reset
        /// </summary>
        public void Reset()
        {
            // The 48 series reset here are the same 48 that AddUp combines. The floats, the public
            // series fields and the other series keep their values, so a reused instance still
            // holds them.
            m_fQ_h_f_1_i.Reset();
            m_fQ_h_outg_i.Reset();
            m_fQ_h_outg_bu_i.Reset();
            m_fQ_h_outg_sng.Reset();
            m_fQ_h_outg_combi_i.Reset();
            m_W_h_gen.Reset();
            m_fQ_h_g_i.Reset();
            m_fQ_h_g_s_i.Reset();
            m_fQ_h_outg_WP_i.Reset();
            m_ftheta_source_i.Reset();
            m_ft_i.Reset();
            m_ft_ON_h_g_i.Reset();
            // Goes through the property rather than the backing field, which reaches the same
            // object unless a setter has swapped it.
            HDH_theta_oG.Reset();
            HDH_theta_uG.Reset();
            m_fw_h_i.Reset();
            m_fPhi_g_i.Reset();
            m_fCOP_i.Reset();
            m_fCOP_T_i.Reset();
            m_fCOP_pint.Reset();
            m_fCOP_sin_i.Reset();
            m_fCOP_combi_i.Reset();
            m_ff_pl_i.Reset();
            m_fFC_i.Reset();
            m_fQ_w_f_1_i.Reset();
            m_fQ_w_outg_i.Reset();
            m_fQ_w_outg_sin_i.Reset();
            m_fQ_w_outg_combi_i.Reset();
            m_fQ_w_g_s_i.Reset();
            m_fQ_w_g_aux_i.Reset();
            m_fP_es_i.Reset();
            m_fp_w_i.Reset();
            m_fQ_rd_mot_w_g.Reset();
            m_ft_ON_w_g_i.Reset();
            m_fn_hours_i.Reset();
            m_fw_w_i.Reset();
            m_fPhi_g_w_i.Reset();
            m_fCOP_w_t_i.Reset();
            m_fCOP_w_t_sin_i.Reset();
            m_fCOP_w_t_combi_i.Reset();
            m_fCOP_C_eff_g_i.Reset();
            m_fCOP_C_eff_s_i.Reset();
            m_ff_T_g_i.Reset();
            m_ff_T_s_i.Reset();
            m_fQ_h_outg_i_star.Reset();
            m_t_h_gen_op_sng_cor.Reset();
            m_t_gen_op_combi_max_i.Reset();
            m_t_w_gen_op_sng_cor.Reset();
            // DH_theta_uG is reset last, but AddUp handles it together with the HDH series. DH_bin
            // is reset nowhere.
            DH_theta_uG.Reset();

            // Resets every point in all three lists. Points goes through its getter, so duplicate
            // names are removed first and only the surviving entries are reset.
            PC_mTn.ForEach(item => item.Reset());
            PC_nTn.ForEach(item => item.Reset());
            Points.ForEach(item => item.Reset());
        }

        /// <summary>
        /// Aufsummieren
        /// </summary>
        public void AddUp()
        {
            // Aggregates the same series that Reset clears, and leaves all three point lists
            // untouched. Quantities such as amounts of heat, energy and hours go through AddUp.
            // Ratios, COP values, temperatures and the ratio series go through AddUpAverage; the
            // difference between the two comes from P0MonthlyValue.
            m_fQ_h_f_1_i.AddUp();
            m_fQ_h_outg_i.AddUp();
            m_fQ_h_outg_bu_i.AddUp();
            m_fQ_h_outg_sng.AddUp();
            m_fQ_h_outg_combi_i.AddUp();
            m_W_h_gen.AddUp();
            m_fQ_h_g_i.AddUp();
            m_fQ_h_g_s_i.AddUp();
            m_fQ_h_outg_WP_i.AddUp();
            // The source series uses AddUpAverage, so it is not summed with the others.
            m_ftheta_source_i.AddUpAverage();
            m_ft_i.AddUp();
            m_ft_ON_h_g_i.AddUp();
            // HDH_theta_uG is handled before HDH_theta_oG here, in the opposite order to Reset.
            // Each call touches only its own series, so the order does not change the result.
            HDH_theta_uG.AddUp();
            HDH_theta_oG.AddUp();
            DH_theta_uG.AddUp();
            m_fw_h_i.AddUpAverage();
            m_fPhi_g_i.AddUpAverage();
            m_fCOP_i.AddUpAverage();
            m_fCOP_T_i.AddUpAverage();
            m_fCOP_pint.AddUpAverage();
            m_fCOP_sin_i.AddUpAverage();
            m_fCOP_combi_i.AddUpAverage();
            m_ff_pl_i.AddUpAverage();
            m_fFC_i.AddUpAverage();
            m_fQ_w_f_1_i.AddUp();
            m_fQ_w_outg_i.AddUp();
            m_fQ_w_outg_sin_i.AddUp();
            m_fQ_w_outg_combi_i.AddUp();
            m_fQ_w_g_s_i.AddUp();
            m_fQ_w_g_aux_i.AddUp();
            // fP_es_i is aggregated with AddUpAverage, unlike the energy series above it.
            m_fP_es_i.AddUpAverage();
            m_fp_w_i.AddUpAverage();
            m_fQ_rd_mot_w_g.AddUp();
            m_ft_ON_w_g_i.AddUp();
            m_fn_hours_i.AddUp();
            m_fw_w_i.AddUpAverage();
            m_fPhi_g_w_i.AddUpAverage();
            // The three hot water COP series are averaged in a different order than in Reset. Each
            // call is independent, so that order has no effect.
            m_fCOP_w_t_sin_i.AddUpAverage();
            m_fCOP_w_t_combi_i.AddUpAverage();
            m_fCOP_w_t_i.AddUpAverage();
            m_fCOP_C_eff_g_i.AddUpAverage();
            m_fCOP_C_eff_s_i.AddUpAverage();
            m_ff_T_g_i.AddUpAverage();
            m_ff_T_s_i.AddUpAverage();
            // The last three calls sum the starred output series and the corrected and combined
            // operating-time series with plain AddUp.
            m_fQ_h_outg_i_star.AddUp();
            m_t_h_gen_op_sng_cor.AddUp();
            m_t_gen_op_combi_max_i.AddUp();
            m_t_w_gen_op_sng_cor.AddUp();
        }

        #region Serialization

        /// <summary>
        /// Serialize
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
        }

        /// <summary>
        /// deSerialize
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        protected P58ResultsHeatPumpPerBin(SerializationInfo info, StreamingContext context)
        {
            // no Values from binfile
        }

        #endregion Serialization

        /// <summary>
        /// Constructor
        /// </summary>
        public P58ResultsHeatPumpPerBin()
        {
            // Only this public constructor seeds points. The protected deserialization constructor
            // does not chain to it, so after binary deserialization the field initializers still
            // create empty series and empty lists, but A, B, C and F are absent and every lookup
            // returns null.
            PC_nTn.Add(new P58ResultsHeatPumpPerBin14825("A"));
            PC_nTn.Add(new P58ResultsHeatPumpPerBin14825("B"));
            PC_nTn.Add(new P58ResultsHeatPumpPerBin14825("C"));
            PC_nTn.Add(new P58ResultsHeatPumpPerBin14825("F"));

            // A separate set of four objects, so resetting or filling a point in one list does not
            // affect the other lists.
            PC_mTn.Add(new P58ResultsHeatPumpPerBin14825("A"));
            PC_mTn.Add(new P58ResultsHeatPumpPerBin14825("B"));
            PC_mTn.Add(new P58ResultsHeatPumpPerBin14825("C"));
            PC_mTn.Add(new P58ResultsHeatPumpPerBin14825("F"));

            // Each Add first runs the Points getter. The names added so far are distinct, so the
            // duplicate check returns early. When XmlSerializer later appends points read from the
            // file to this list, the next read of Points drops the seeded entries of the same
            // name.
            Points.Add(new P58ResultsHeatPumpPerBin14825("A"));
            Points.Add(new P58ResultsHeatPumpPerBin14825("B"));
            Points.Add(new P58ResultsHeatPumpPerBin14825("C"));
            Points.Add(new P58ResultsHeatPumpPerBin14825("F"));
        }
    }
}
