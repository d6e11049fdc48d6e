using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.IO;

namespace TorlaFen.Utilities
{
    /// <summary>
    /// Dis class represents a collection of several useful functions.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public static class Utilities
    {
        #region PUBLIC METHODS

        /// <summary>
        /// Validates the output data against an respective xsd-file. 
        /// </summary>
        /// <param name="pstrValidationErrors"></param>
        /// <param name="pstrDetailErrors"></param>
        /// <param name="pSchemaNamespace"></param>
        /// <param name="pSchemaFileName"></param>
        /// <param name="pFilename"></param>
        /// <returns></returns>
        public static bool ValidateXml(ref string pstrValidationErrors, ref string pstrDetailErrors, string pSchemaNamespace, string pSchemaFileName, string pFilename)
        {
            try
            {
                // Create the XmlSchemaSet class.
                XmlSchemaSet sc = new XmlSchemaSet();

                // Add the schema to the collection.
                sc.Add(pSchemaNamespace, pSchemaFileName);

                // schema validation
                List<string> FailedNodeNames = new List<string>();
                List<string> ValidationErrorMessages = new List<string>();

                // Load the XmlDocument with the XML.
                XmlDocument doc = new XmlDocument();
                doc.Load(pFilename);

                //Initialize texts
                string strValidationErrors = "";
                string strDetailErrors = "";

                doc.Schemas = sc;
                // Validation errors go to this handler and are collected instead of thrown, so one
                // run reports every failing node. Returning true means only that validation ran,
                // not that the document is valid; callers must check for empty error texts.
                doc.Validate(delegate(object sender, ValidationEventArgs args)
                {
                    // Only schema validation exceptions are recorded, and other warnings are
                    // dropped. An error with no source node still adds an empty name, so the name
                    // list and the message list stay the same length.
                    XmlSchemaValidationException exc = args.Exception as XmlSchemaValidationException;
                    if (exc != null)
                    {
                        // Get the node which has thrown this time the exception
                        var node = exc.SourceObject as XmlNode;
                        // Add to the collection
                        if (node != null)
                            FailedNodeNames.Add(node.Name);
                        else FailedNodeNames.Add("");
                        // Save the validation error message
                        ValidationErrorMessages.Add(exc.Message);
                    }
                });
                // create validation error texts
                // validation errors
                if (FailedNodeNames.Count != 0)
                {
                    foreach (string ErrName in FailedNodeNames)
                    {
                        strValidationErrors = strValidationErrors + ErrName + Environment.NewLine;
                    }
                }

                // detail errors
                if (ValidationErrorMessages.Count != 0)
                {
                    foreach (string ErrMessage in ValidationErrorMessages)
                    {
                        strDetailErrors = strDetailErrors + ErrMessage + Environment.NewLine;
                    }
                }
                 pstrValidationErrors = strValidationErrors;
                 pstrDetailErrors = strDetailErrors;
                return true;
                
            }        
            catch
            {
                // Any failure to load the schema or the file ends here, and the detail text is
                // left as the caller passed it in.
                pstrValidationErrors = null;
                return false;
            }
        }

        /// <summary>
        /// Converts the float-value to a formated decimal-value.
        /// </summary>
        /// <param name="fValue">Float-value to convert.</param>
        /// <param name="sDecimalFraction">Decimalfraction</param>
        /// <returns></returns>
        public static decimal dec(float fValue, short sDecimalFraction)
        {
            // Formats with n digits after the point, then parses back, so the result is rounded to
            // that many places. Example: 3.14159f with 2 gives "3.14" and then 3.14m. Both steps
            // use the current culture, and the "n" format inserts group separators such as
            // "1,234.50".
            return decimal.Parse(fValue.ToString("n" + sDecimalFraction.ToString()));
        }

        /// <summary>
        /// Writes an object to an XML-file.
        /// </summary>
        /// <param name="strFileName">Filename of the destination-file.</param>
        /// <param name="pObject">Object to serialize.</param>
        /// <returns></returns>
        public static bool WriteXmlFile(string strFileName, object pObject)
        {
            if (pObject == null)
                return false;
            // The StreamWriter creates or overwrites the file before serialization starts, so a
            // failed serialization can leave a partly written file behind.
            using (TextWriter wOutFile = new StreamWriter(strFileName))
            {
                try
                {
                    XmlSerializer s = new XmlSerializer(pObject.GetType());
                    // The lock is taken on a serializer created for this call only, so it never
                    // blocks another caller.
                    lock (s)
                    {
                        s.Serialize(wOutFile, pObject);
                    }
                    wOutFile.Flush();
                    wOutFile.Close();
                }
                catch (Exception)
                {
                    wOutFile.Flush();
                    wOutFile.Close();
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Permits to create a string from an XML object
        /// </summary>
        /// <param name="pObject"></param>
        /// <returns></returns>
        public static string WriteXmlFileToString(object pObject)
        {
            if (pObject == null)
                return "Error: No_Data";
            using (StringWriter wOutFile = new StringWriter())
            {
                try
                {
                    XmlSerializer s = new XmlSerializer(pObject.GetType());
                    s.Serialize(wOutFile, pObject);
                    return wOutFile.ToString();
                }
                catch (Exception ex)
                {
                    // Failures come back as text rather than an exception, so callers must check
                    // for the "Error" prefixes before using the result as XML.
                    return "Error_ " + ex.Message;
                }

            }
        }

        /// <summary>
        /// Deserializes an XML-file into an object.
        /// </summary>
        /// <param name="pFileName"></param>
        /// <param name="pType"></param>
        /// <returns></returns>
        public static object ReadObjectFromXmlFile(string pFileName, System.Type pType)
        {
            if (!File.Exists(pFileName))
                return null;

            //serialize file has to be closed after reading
            FileStream fileStream = new FileStream(pFileName, FileMode.Open, FileAccess.Read, FileShare.Read);
            fileStream.Seek(0, SeekOrigin.Begin);
            object pObject = null;
            System.Xml.Serialization.XmlSerializer XmlReadingSerializer = new System.Xml.Serialization.XmlSerializer(pType);
            try
            {
                // Malformed XML or a type mismatch makes the result null, the same as a missing
                // file.
                pObject = XmlReadingSerializer.Deserialize(fileStream);
            }
            catch
            {
                fileStream.Close();
                return null;
            }
            fileStream.Close();
            return pObject;
        }
        #endregion
    }
}
