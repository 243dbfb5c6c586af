using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.IO;
using System.Reflection;

namespace TalvoVo
{
    /// <summary>
    /// http://stackoverflow.com/questions/233138/unable-to-cast-com-object-of-type-system-activatorcomobject-to-interface-type
    /// </summary>
    public class TormeNiaStatic
    {
        private static object etabsApplication = null;
        private static TormeNiaStatic etabsLinkBase = null;
        object SapModel = null;
        ETABSv1.cOAPI etabsObject;


        public static TormeNiaStatic GetInstance2()
        {
            if (etabsLinkBase == null)
            {
                etabsLinkBase = new TormeNiaStatic();
            }
            return etabsLinkBase;
        }

        public static object GetInstance()
        {
            if (etabsLinkBase == null)
            {
                etabsLinkBase = new TormeNiaStatic();
            }
            return etabsApplication;
        }

        /// <summary>
        /// Null until GetInstance or GetInstance2 has run once.
        /// </summary>
        public static TormeNiaStatic Application { get { return etabsLinkBase; } }

        int callresult = -1;

        private TormeNiaStatic()
        {
            string progID = "CSI.ETABS.API.ETABSObject";
            try
            {
                // Throws when no running copy is registered under this ProgID, which sends control
                // to the catch that starts a new copy.
                etabsApplication = new ETABSv1.Helper().GetObject(progID);
                // To my knowledge...
                // dynamic launches the GetType(), GetParameter(), 
                // InvokeMember chain called DynamicMetaObjectBinder, 
                // or DMOB, when the method is actually invoked. 
                // So until the method is directly called, 
                // the dynamic is more of a promise to RESOLVE an object.  
                etabsObject = etabsApplication as dynamic;
                try
                {
                    string oDLL = GetAssemblyFullName();
                    Assembly defAsm = Assembly.LoadFrom(oDLL);
                    Type _cOAPIType = defAsm.GetType("ETABSv1.cOAPI");
                }
                catch { }

                // Any other exception in this block also ends in the start-a-new-copy path.
                SapModel = etabsObject.SapModel;
            }
            catch
            {
                try
                {
                    Type etabsType = Type.GetTypeFromProgID(progID);
                    // Failures are swallowed here, leaving etabsApplication null.
                    etabsApplication = Activator.CreateInstance(etabsType, false);
                }
                catch { }
            }

            // etabsObject is only assigned on the attach path.
            if (etabsApplication as dynamic != null && etabsObject != null)
            {
               etabsObject.SetAsActiveObject();
            }
        }

        public static string GetAssemblyFullName()
        {
            var local = Environment.GetFolderPath(Environment.SpecialFolder.Windows);

            string missingFileError = string.Empty;
            string assemblyFullname = string.Empty;

            // A fixed install folder; if the DLL is elsewhere, LoadFrom throws.
            assemblyFullname = Path.Combine("C:\\Program Files\\Computers and Structures\\ETABS 19", "ETABSv1.dll");
            return assemblyFullname;
        }

    }
}
