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
        private static object acadApplication = null;
        private static TormeNiaStatic acadLinkBase = null;
        object SapModel = null;
        ETABSv1.cOAPI mymmy;


        public static TormeNiaStatic GetInstance2()
        {
            if (acadLinkBase == null)
            {
                acadLinkBase = new TormeNiaStatic();
            }
            return acadLinkBase;
        }

        public static object GetInstance()
        {
            if (acadLinkBase == null)
            {
                acadLinkBase = new TormeNiaStatic();
            }
            return acadApplication;
        }

        /// <summary>
        /// Null until GetInstance or GetInstance2 has run once.
        /// </summary>
        public static TormeNiaStatic Application { get { return acadLinkBase; } }

        int callresult = -1;

        private TormeNiaStatic()
        {
            string progID = "CSI.ETABS.API.ETABSObject";
            try
            {
                // Throws when no running copy is registered under this ProgID, which sends control
                // to the catch that starts a new copy.
                acadApplication = new ETABSv1.Helper().GetObject(progID);
                // To my knowledge...
                // dynamic launches the GetType(), GetParameter(), 
                // InvokeMember chain called DynamicMetaObjectBinder, 
                // or DMOB, when the method is actually invoked. 
                // So until the method is directly called, 
                // the dynamic is more of a promise to RESOLVE an object.  
                mymmy = acadApplication as dynamic;
                try
                {
                    string oDLL = GetAssemblyFullName();
                    Assembly defAsm = Assembly.LoadFrom(oDLL);
                    Type _cOAPIType = defAsm.GetType("ETABSv1.cOAPI");
                }
                catch { }

                // Any other exception in this block also ends in the start-a-new-copy path.
                SapModel = mymmy.SapModel;
            }
            catch
            {
                try
                {
                    Type acadType = Type.GetTypeFromProgID(progID);
                    // Failures are swallowed here, leaving acadApplication null.
                    acadApplication = Activator.CreateInstance(acadType, false);
                }
                catch { }
            }

            // mymmy is only assigned on the attach path.
            if (acadApplication as dynamic != null && mymmy != null)
            {
               mymmy.SetAsActiveObject();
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
