/*
 * Loads the result XML schema from an embedded resource string and builds reader settings that
 * validate documents against it. Schema problems are printed to the console.
 */
using System;
using System.Xml;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.IO;

namespace AlsaDex.Schema
{
    public class Validation
    {
        XmlSchema m_resolveSchema;

        /// <summary>
        /// The schema is parsed on first access and cached in m_resolveSchema, so later reads reuse
        /// the same XmlSchema object.
        /// </summary>
        public XmlSchema Schema
        {
            get
            {
                if (m_resolveSchema == null)
                {
                    using (System.IO.TextReader reader = new System.IO.StringReader(AlsaDex.Properties.Resources.ResultSchema))
                    {
                        System.Xml.XmlTextReader textReader = new System.Xml.XmlTextReader(reader);
                        // Problems in the schema text itself go to ValidationCallback instead of
                        // raising an exception.
                        m_resolveSchema = System.Xml.Schema.XmlSchema.Read(textReader, ValidationCallback);
                    }
                }
                return m_resolveSchema;
            }
        }

        static void ValidationCallback(object sender, System.Xml.Schema.ValidationEventArgs args)
        {
            if (args.Severity == XmlSeverityType.Warning)
                System.Console.Write("WARNING: ");
            else if (args.Severity == XmlSeverityType.Error)
                System.Console.Write("ERROR: ");

            System.Console.WriteLine(args.Message);
        }

        /// <summary>
        /// Returns an object, so callers must cast it to XmlReaderSettings before use. Reading
        /// Schema here triggers the lazy load.
        /// </summary>
        public object Supplement3ReaderSettings()
        {
            System.Xml.XmlReaderSettings schemaSettings = new System.Xml.XmlReaderSettings();
            schemaSettings.Schemas.Add(Schema);
            schemaSettings.ValidationType = ValidationType.Schema;
            // With a handler attached, validation errors in documents being read are printed
            // rather than thrown.
            schemaSettings.ValidationEventHandler += ValidationCallback;
            return schemaSettings;
        }
    }
}
