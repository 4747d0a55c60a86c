/*
 * A COM-visible object that exposes TestEvent to COM clients through the iDatabaseEvents source
 * interface. CallTestEvent passes its message to any subscribed handler and does nothing when no
 * handler is attached. TestFunction returns its input with a fixed suffix appended.
 */
using System.Runtime.InteropServices;
using libExtensions;



namespace melbeDex.Extensions.Database
{
    [ProgId("pelvaTo.extDatabase"), ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(iDatabaseEvents))]
    [Guid("388F73A4-8B2E-4532-BED5-79193E876962")]
    public class extDatabase : iDatabaseMethods
    {
        [ComVisible(false)]
        public delegate void TestEventHandler(string sArguement);
        public event TestEventHandler TestEvent;

        public extDatabase()
        {
        }

        public void CallTestEvent(string sMessage)
        {
            TestEvent?.Invoke(sMessage);
        }

        public string TestFunction(string sInput)
        {
            return sInput + " > Function called";
        }

    }
}
