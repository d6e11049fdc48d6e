using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599EventHandling
{
    /// <summary>
    /// One warning or error of the kernel as the host receives it through the events of
    /// EventHandling and through GetArrayWarnings/GetArrayErrors.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class DIN18599KernelEventArgument
    {
        /// <summary>true for an error, false for a warning</summary>
        public bool bIsError;
        /// <summary>ID of the building the event belongs to ("" if not given)</summary>
        public string strBuildingID = "";
        /// <summary>ID of the element (zone, component, ...) the event belongs to ("" if not given)</summary>
        public string strElementID = "";
        /// <summary>name of that element ("" if not given)</summary>
        public string strElementName = "";
        /// <summary>the class/part of the kernel that triggered the event</summary>
        public short sEventWasTriggeredBy;
        /// <summary>the event code, e.g. "P1_Navigator_Error_0001"; it is the key of the message text</summary>
        public string strEventCode = "";
        /// <summary>the message text of the event code in the current culture (the code itself if no text is known)</summary>
        public string strMessage = "";
        /// <summary>additional information given by the caller</summary>
        public string strAdditionalInfo = "";
        /// <summary>point in time the event was triggered</summary>
        public DateTime dtTriggered = DateTime.Now;

        public override string ToString()
        {
            string text = (bIsError ? "Error " : "Warning ") + strEventCode + ": " + strMessage;
            if (strElementID != "" || strElementName != "")
                text += " [" + strElementID + (strElementName != "" ? " " + strElementName : "") + "]";
            if (strAdditionalInfo != "")
                text += " (" + strAdditionalInfo + ")";
            return text;
        }
    }
}
