namespace TorlaFen.DataModel.Sanierungsfahrplan {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class TStringList2_30 {
        
        private System.Collections.Generic.List<string> itemField;

        private static System.Xml.Serialization.XmlSerializer serializer;
        
        /// <remarks/>
        public TStringList2_30() {
            this.itemField = new System.Collections.Generic.List<string>();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("item", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public System.Collections.Generic.List<string> item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
	

        private static System.Xml.Serialization.XmlSerializer SERIALIZER {
			get {
				if ((serializer == null)) {
			        serializer = new System.Xml.Serialization.XmlSerializer(typeof(TStringList2_30));
				}
				return serializer;
			}
		}

		/// <summary>
		/// Serializes current TStringList2_30 object into an XML document
		/// </summary>
		/// <returns>string XML value</returns>
		public virtual string Serialize() {
			System.IO.StreamReader streamReader = null;
			System.IO.MemoryStream memoryStream = null;
			try {
				memoryStream = new System.IO.MemoryStream();
				SERIALIZER.Serialize(memoryStream, this);
				memoryStream.Seek(0, System.IO.SeekOrigin.Begin);
				streamReader = new System.IO.StreamReader(memoryStream);
				return streamReader.ReadToEnd();
			}
			finally {
                if ((streamReader != null)) {
                    streamReader.Dispose();
                }
				if ((memoryStream != null)) {
                    memoryStream.Dispose();
                }
			}
		}
		
		/// <summary>
		/// Deserializes workflow markup into an TStringList2_30 object
		/// </summary>
        /// <param name="xml">string workflow markup to deserialize</param>
		/// <param name="obj">Output TStringList2_30 object</param>
		/// <param name="exception">output Exception value if deserialize failed</param>
		/// <returns>true if this TStringList2_30 object can be deserialized</returns>
		public static bool Deserialize(string xml, out TStringList2_30 obj, out System.Exception exception) {
			exception = null;
			obj = null;
			try {
				obj = Deserialize(xml);
				return true;
			}
			catch (System.Exception ex) {
				exception = ex;
				return false;
			}
		}

		public static bool Deserialize(string xml, out TStringList2_30 obj) {
			System.Exception exception = null;
			return Deserialize(xml, out obj, out exception);
		}
		
		public static TStringList2_30 Deserialize(string xml) {
			System.IO.StringReader stringReader = null;
			try {
				stringReader = new System.IO.StringReader(xml);
                return ((TStringList2_30)(SERIALIZER.Deserialize(System.Xml.XmlReader.Create(stringReader))));
			}
			finally {
                if ((stringReader != null)) {
                    stringReader.Dispose();
                }
			}
		}
		
		/// <summary>
		/// Serializes current TStringList2_30 object into file
		/// </summary>
		/// <param name="fileName">full path of outupt xml file</param>
		/// <param name="exception">output Exception value if failed</param>
		/// <returns>true if can serialize and save into file; otherwise, false</returns>
		public virtual bool SaveToFile(string fileName, out System.Exception exception) {
			exception = null;
			try {
				SaveToFile(fileName);
				return true;
			}
			catch (System.Exception e) {
				exception = e;
				return false;
			}
		}

		public virtual void SaveToFile(string fileName) {
			System.IO.StreamWriter streamWriter = null;
			try {
				string xmlString = Serialize();
				System.IO.FileInfo xmlFile = new System.IO.FileInfo(fileName);
				streamWriter = xmlFile.CreateText();
				streamWriter.WriteLine(xmlString);
				streamWriter.Close();
			}
			finally {
                if ((streamWriter != null)) {
                    streamWriter.Dispose();
                }
			}
		}
		
		/// <summary>
		/// Deserializes xml markup from file into an TStringList2_30 object
		/// </summary>
		/// <param name="fileName">string xml file to load and deserialize</param>
		/// <param name="obj">Output TStringList2_30 object</param>
		/// <param name="exception">output Exception value if deserialize failed</param>
		/// <returns>true if this TStringList2_30 object can be deserialized; otherwise, false</returns>
		public static bool LoadFromFile(string fileName, out TStringList2_30 obj, out System.Exception exception) {
			exception = null;
			obj = null;
			try {
				obj = LoadFromFile(fileName);
				return true;
			}
			catch (System.Exception ex) {
				exception = ex;
				return false;
			}
		}

		public static bool LoadFromFile(string fileName, out TStringList2_30 obj) {
			System.Exception exception = null;
			return LoadFromFile(fileName, out obj, out exception);
		}
		
		public static TStringList2_30 LoadFromFile(string fileName) {
			System.IO.FileStream file = null;
			System.IO.StreamReader sr = null;
			try {
				file = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
				sr = new System.IO.StreamReader(file);
				string xmlString = sr.ReadToEnd();
				sr.Close();
				file.Close();
				return Deserialize(xmlString);
			}
			finally {
                if ((file != null)) {
                    file.Dispose();
                }
                if ((sr != null)) {
                    sr.Dispose();
                }
			}
		}
    }
}
