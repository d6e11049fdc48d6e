using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters;
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.Serialization.Formatters.Soap;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.DIN18599IO
{
    /// <summary>
    /// Reading, writing and cloning of buildings and other serializable objects of the data model
    /// (binary or SOAP format). Reading goes through the DIN18599 serialization binders, so files
    /// of older versions are mapped onto the current types. A failure is reported through the
    /// events of the kernel and gives null.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class IO
    {
        private AdditionalInterfaces m_AdditionalInterfaces;

        public IO()
        {
        }

        public IO(AdditionalInterfaces pAdditionalInterfaces)
        {
            m_AdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Reads one object from the stream; pBinary = true for the binary format, false for SOAP.
        /// </summary>
        public object ReadObjectFromStream(Stream pStream, bool pBinary)
        {
            try
            {
                return CreateFormatter(pBinary).Deserialize(pStream);
            }
            catch (Exception ex)
            {
                ReportError(ex);
                return null;
            }
        }

        /// <summary>
        /// Writes one object to the stream; pBinary = true for the binary format, false for SOAP.
        /// Returns false if it could not be written.
        /// </summary>
        public bool WriteObjectToStream(Stream pStream, object pObject, bool pBinary)
        {
            try
            {
                CreateFormatter(pBinary).Serialize(pStream, pObject);
                return true;
            }
            catch (Exception ex)
            {
                ReportError(ex);
                return false;
            }
        }

        /// <summary>
        /// A deep copy of the object through a binary write and read, or null.
        /// </summary>
        public object CloneObject(object pObject)
        {
            using (MemoryStream stream = new MemoryStream())
            {
                if (!WriteObjectToStream(stream, pObject, true))
                    return null;
                stream.Position = 0;
                return ReadObjectFromStream(stream, true);
            }
        }

        /// <summary>
        /// A deep copy of the building that can be changed without touching the original, or null.
        /// The copy is attached to the interfaces of this kernel, as a new building is.
        /// </summary>
        public DIN18599Building CloneBuilding(DIN18599Building pBuilding)
        {
            DIN18599Building clone = CloneObject(pBuilding) as DIN18599Building;
            if (clone != null && m_AdditionalInterfaces != null)
            {
                try
                {
                    clone.AdditionalInterfaces = m_AdditionalInterfaces;
                }
                catch (Exception ex)
                {
                    ReportError(ex);
                    return null;
                }
            }
            return clone;
        }

        private IFormatter CreateFormatter(bool pBinary)
        {
            if (pBinary)
            {
                return new BinaryFormatter
                {
                    AssemblyFormat = FormatterAssemblyStyle.Simple,
                    Binder = new DIN18599SerializationBinderBinary(),
                };
            }
            return new SoapFormatter
            {
                AssemblyFormat = FormatterAssemblyStyle.Simple,
                Binder = new DIN18599SerializationBinderSoap(),
            };
        }

        private void ReportError(Exception ex)
        {
            if (m_AdditionalInterfaces != null && m_AdditionalInterfaces.theEvents != null)
            {
                m_AdditionalInterfaces.theEvents.TriggerError((short)DIN18599EventHandling.ErrorCodes.general_error_0001,
                    "general_error_0001", ex.Message + "\r\n" + ex.StackTrace, false);
            }
        }
    }
}
