/*
 * Collects monthly electricity results for on-site generation and use. These include production
 * per source (WEA, PV, CHP) and in total, feed-in, grid need, self use, battery loss, per-device
 * electricity, building and zone totals, and six float factors. Callers fill the series. AddUp
 * then totals each series and rebuilds Q_f_prod from the three sources, while Reset clears the
 * series again. Every explicitly declared field is marked NonSerialized and the class does not
 * implement ISerializable. Under default field-based serialization, therefore, only the
 * auto-property series are written, through their compiler-generated backing fields.
 */
using System;
using System.Security.Permissions;
using System.Xml;
using System.Xml.Linq; //to Create, Load and Save XML Files in LINQ
using System.Runtime.InteropServices;  // for ClassInterface
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.Serialization.Formatters.Soap;


using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P9Renewable
{
    [Serializable  , 
     ClassInterface(ClassInterfaceType.AutoDual)  , 
     ComVisible(true)]
    public class P9ResultsEnergyRenewable 
    {
        #region Member variables

        /// <summary>
        /// The six float factors start at zero. Neither AddUp nor Reset reads or changes them, so
        /// only their setters alter them.
        /// </summary>
        [NonSerialized]private float m_ff_HP;
        [NonSerialized]private float m_ff_DLE;
        [NonSerialized]private float m_ff_ESP;
        [NonSerialized]private float m_ff_Batt;
        
        [NonSerialized]private float m_fc_Q;
        [NonSerialized]private float m_fgamma_Q;
        
        /// <summary>
        /// Each series starts as its own empty P0MonthlyValue, so AddUp and Reset can run on a
        /// fresh object. A setter given null would make the matching AddUp or Reset call throw a
        /// NullReferenceException.
        /// </summary>
        [NonSerialized] private P0MonthlyValue     m_Q_f_prod_WEA = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_f_prod_PV = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_f_prod_CHP = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_f_prod = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_feedin = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_gridneed = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_selfuse = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_batloss = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_f_use_PV = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_f_use_PV_oB = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_f_use_WEA = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_f_use_CHP = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_el_ges_i = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_el_b_i = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_el_Hp = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_el_DLE = new P0MonthlyValue();
        [NonSerialized] private P0MonthlyValue     m_Q_el_ESP = new P0MonthlyValue();
        
        #endregion //Member variables

        /// <summary>
        /// P0MonthlyValue is a reference type, so the getters return the stored instance itself. A
        /// caller that edits a returned series changes this object's results, and a setter keeps
        /// the caller's instance rather than a copy. The same holds for every series property
        /// below.
        /// </summary>
        public P0MonthlyValue Q_f_prod_WEA
        {
      
            get
            {
                return m_Q_f_prod_WEA;
            }
            set
            {
                m_Q_f_prod_WEA  = value;	
            }
        }
          
        public P0MonthlyValue Q_f_prod_PV
        {
      
            get
            {
                return m_Q_f_prod_PV;
            }
            set
            {
                m_Q_f_prod_PV  = value;	
            }
        }
          
        public P0MonthlyValue Q_f_prod_CHP
        {
      
            get
            {
                return m_Q_f_prod_CHP;
            }
            set
            {
                m_Q_f_prod_CHP  = value;	
            }
        }
          
        public P0MonthlyValue Q_f_prod
        {
      
            get
            {
                return m_Q_f_prod;
            }
            set
            {
                m_Q_f_prod  = value;	
            }
        }
          
        /// <summary>
        /// Like every setter in this class, it stores the given reference without a check.
        /// </summary>
        public P0MonthlyValue Q_feedin
        {
            /// <summary>
            /// Energie aus erneuerbaren Energien die in das Netz eingespeist wird
            /// for PV and WEA 
            /// </summary>
            get
            {
                return m_Q_feedin;
            }
            set
            {
                m_Q_feedin  = value;	
            }
        }
          
        public P0MonthlyValue Q_gridneed
        {
            
            get
            {
                return m_Q_gridneed;
            }
            set
            {
                m_Q_gridneed  = value;	
            }
        }
          
        public P0MonthlyValue Q_selfuse
        {
      
            get
            {
                return m_Q_selfuse;
            }
            set
            {
                m_Q_selfuse  = value;	
            }
        }
          
        public P0MonthlyValue Q_batloss
        {
      
            get
            {
                return m_Q_batloss;
            }
            set
            {
                m_Q_batloss  = value;	
            }
        }
          
        public P0MonthlyValue Q_f_use_WEA
        {
      
            get
            {
                return m_Q_f_use_WEA;
            }
            set
            {
                m_Q_f_use_WEA  = value;	
            }
        }
          
        public P0MonthlyValue Q_f_use_PV
        {
      
            get
            {
                return m_Q_f_use_PV;
            }
            set
            {
                m_Q_f_use_PV  = value;	
            }
        }
          
        public P0MonthlyValue Q_f_use_PV_oB
        {
            /// <summary>
            /// Nutzung von PV ohne Batterie
            /// </summary>
            get
            {
                return m_Q_f_use_PV_oB;
            }
            set
            {
                m_Q_f_use_PV_oB  = value;	
            }
        }
          
        public P0MonthlyValue Q_f_use_CHP
        {
      
            get
            {
                return m_Q_f_use_CHP;
            }
            set
            {
                m_Q_f_use_CHP  = value;	
            }
        }
          
        public P0MonthlyValue Q_el_ges_i
        {
            
            get
            {
                return m_Q_el_ges_i;
            }
            set
            {
                m_Q_el_ges_i  = value;	
            }
        }
          
        public P0MonthlyValue Q_el_b_i
        {
            
            get
            {
                return m_Q_el_b_i;
            }
            set
            {
                m_Q_el_b_i  = value;	
            }
        }
          
        public P0MonthlyValue Q_el_Hp
        {
              /// <summary>
              /// Stromverbrauch der Wärmepumpe!
              /// </summary>
            get
            {
                return m_Q_el_Hp;
            }
            set
            {
                m_Q_el_Hp  = value;	
            }
        }
          
        public P0MonthlyValue Q_el_DLE
        {
            /// <summary>
            ///  Stromverbrauch der Durchlauferhitzer
            /// </summary>
            get
            {
                return m_Q_el_DLE;
            }
            set
            {
                m_Q_el_DLE  = value;	
            }
        }
          
        public P0MonthlyValue Q_el_ESP
        {
            /// <summary>
            ///  elektrische Hilfsenergie der Solarpumpe!
            /// </summary>
            get
            {
                return m_Q_el_ESP;
            }
            set
            {
                m_Q_el_ESP  = value;	
            }
        }

        /// <summary>
        /// The float factors are simple fields; no method in this class computes them.
        /// </summary>
        public float ff_HP
        {
            get
            {
                return m_ff_HP;
            }
            set
            {
                m_ff_HP  = value;	
            }
        }

        public float ff_DLE
        {
            get
            {
                return m_ff_DLE;
            }
            set
            {
                m_ff_DLE  = value;	
            }
        }

        public float ff_ESP
        {
            get
            {
                return m_ff_ESP;
            }
            set
            {
                m_ff_ESP  = value;	
            }
        }

        public float ff_Batt
        {
            get
            {
                return m_ff_Batt;
            }
            set
            {
                m_ff_Batt  = value;	
            }
        }

        public float fc_Q
        {
            get
            {
                return m_fc_Q;
            }
            set
            {
                m_fc_Q  = value;	
            }
        }

        public float fgamma_Q
        {
            get
            {
                return m_fgamma_Q;
            }
            set
            {
                m_fgamma_Q  = value;	
            }
        }

        /// <summary>
        /// The five total-electricity series and the two self-use splits are auto-properties
        /// created empty at construction. Their backing fields lack NonSerialized, unlike the
        /// explicit fields above.
        /// </summary>
        public P0MonthlyValue TotalElectricityBuilding
        {
            get;set;
        } = new P0MonthlyValue();

        public P0MonthlyValue TotalElectricityResidentialZones
        {
            get;set;
        } = new P0MonthlyValue();

        public P0MonthlyValue TotalElectricityNonResidentialZones
        {
            get;set;
        } = new P0MonthlyValue();

        public P0MonthlyValue TotalElectricityResidentialZonesHeatingCooling
        {
            get;set;
        } = new P0MonthlyValue();

        public P0MonthlyValue TotalElectricityNonResidentialZonesHeatingCooling
        {
            get;set;
        } = new P0MonthlyValue();

        public P0MonthlyValue Q_selfuse_res
        {
            /// <summary>
            /// PV-EEG-Analyse 2017
            /// </summary>
            get;set;
        } = new P0MonthlyValue();

        public P0MonthlyValue Q_selfuse_nonres
        {
            /// <summary>
            /// PV-EEG-Analyse 2017
            /// </summary>
            get;set;
        } = new P0MonthlyValue();
        
        /// <summary>
        /// This is the only constructor, so every instance starts with all series empty and all
        /// factors zero.
        /// </summary>
        public P9ResultsEnergyRenewable(){}//Constructor

        ~P9ResultsEnergyRenewable(){}//destructor

        #region methods

        /// <summary>
        /// Totals each monthly series. Order matters for production: the three sources are totalled
        /// first, then Q_f_prod is replaced by their sum and totalled again. Anything stored in
        /// Q_f_prod before this call is discarded.
        /// </summary>
        public virtual void AddUp()
        {
              #region Stromerzeugung
          //Die Erzeugung elektrischer Energie wird in den Mitteilungsblättern 
          //ausgewiesen.  
    
          Q_f_prod_WEA.AddUp();
          Q_f_prod_PV.AddUp();
          Q_f_prod_CHP.AddUp();
          // This replaces the stored Q_f_prod reference with whatever the + operator returns. A
          // reference to Q_f_prod obtained earlier from the getter may therefore no longer be the
          // one this object holds.
          Q_f_prod = Q_f_prod_WEA + Q_f_prod_PV + Q_f_prod_CHP;
          // Totals the combined series on its own, the same way the per-source series were
          // totalled just above.
          Q_f_prod.AddUp();
		      #endregion //Stromerzeugung
		
		      #region Stromnachfrage
		      //Die Stromnachfrage des Raums (inkl. Pumpen für Heizung und Warmwasser) setzt sich aus dem 
		      //Bedarf, welcher im Mitteilungsfenster des ausgewählten Raums aufgeführt wird, und dem 
		      //Bedarf der Zentralen Anlagen zusammen: 
		      //Q_el_nf = Q_el_ger_m+Q_el_b_m (7.2-4)
		
          TotalElectricityBuilding.AddUp();
          // None of these series is derived from another in this method, so unlike the production
          // block their order here does not change the results.
          TotalElectricityResidentialZones.AddUp();
          TotalElectricityNonResidentialZones.AddUp();
          Q_feedin.AddUp();
          Q_gridneed.AddUp();
          Q_selfuse.AddUp();
          Q_batloss.AddUp();
          Q_el_Hp.AddUp();
          Q_el_DLE.AddUp();
          Q_el_ESP.AddUp();
          Q_f_use_WEA.AddUp();
          Q_f_use_PV.AddUp();
          Q_f_use_PV_oB.AddUp();
          Q_f_use_CHP.AddUp();
          Q_el_ges_i.AddUp();
          Q_el_b_i.AddUp();

          TotalElectricityNonResidentialZonesHeatingCooling.AddUp();
          TotalElectricityResidentialZonesHeatingCooling.AddUp();
          Q_selfuse_nonres.AddUp();
          Q_selfuse_res.AddUp();
		      #endregion //Stromnachfrage
	    }//AddUp
      
        /// <summary>
        /// Clears every series that AddUp totals, in the same grouping, except
        /// TotalElectricityNonResidentialZones, which is left as it is. The float factors are not
        /// reset.
        /// </summary>
        public virtual void Reset()
        {
              #region Stromerzeugung
          //Die Erzeugung elektrischer Energie wird in den Mitteilungsblättern 
          //ausgewiesen.  
    
          Q_f_prod_WEA.Reset();
          Q_f_prod_PV.Reset();
          Q_f_prod_CHP.Reset();
          // Reset clears Q_f_prod in place, whereas AddUp replaces it. Between Reset and the next
          // AddUp, the property holds the cleared instance.
          Q_f_prod.Reset();
		      #endregion //Stromerzeugung
		
		      #region Stromnachfrage
		      //Die Stromnachfrage des Raums (inkl. Pumpen für Heizung und Warmwasser) setzt sich aus dem 
		      //Bedarf, welcher im Mitteilungsfenster des ausgewählten Raums aufgeführt wird, und dem 
		      //Bedarf der Zentralen Anlagen zusammen: 
		      //Q_el_nf = Q_el_ger_m+Q_el_b_m (7.2-4)
		
		      TotalElectricityBuilding.Reset();
		      TotalElectricityResidentialZones.Reset();
          Q_feedin.Reset();
          Q_gridneed.Reset();
          Q_selfuse.Reset();
          Q_batloss.Reset();
          Q_el_Hp.Reset();
          Q_el_DLE.Reset();
          Q_el_ESP.Reset();
          Q_f_use_WEA.Reset();
          Q_f_use_PV.Reset();
          Q_f_use_PV_oB.Reset();
          Q_f_use_CHP.Reset();
          Q_el_ges_i.Reset();
          Q_el_b_i.Reset();
          TotalElectricityNonResidentialZonesHeatingCooling.Reset();
          TotalElectricityResidentialZonesHeatingCooling.Reset();
          Q_selfuse_nonres.Reset();
          // The four auto-property series in this block are cleared last, matching their place at
          // the end of AddUp.
          Q_selfuse_res.Reset();
		      #endregion //Stromnachfrage
        }//Reset
		
        #endregion

    }//end of class P9ResultsEnergyRenewable


}//name space
