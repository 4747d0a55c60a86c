/*
 * A COM-visible object that lets a COM client set a version string and a release date, then show a
 * modal About dialog filled with them. The two write-only properties only store the values.
 * ShowAboutDialog copies them into a new form on each call, so set them first.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;


namespace melbeDex.Extensions.About
{
    [ProgId("pelvaTo.extAbout"), ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("38242F2D-D1CB-414E-AC38-23CC393F9EBF")]
    public class extAbout : iAboutMethods
    {

        string _sSoftwareVersion;
        string _sReleaseDate;

        public extAbout() { }
        public string SoftwareVersion { set { _sSoftwareVersion = value; } }
        public string ReleaseDate { set { _sReleaseDate = value; } }

        public void ShowAboutDialog()
        {
            using (libExtensions.frmAbout frm = new libExtensions.frmAbout())
            {
                frm.SoftwareVersion = _sSoftwareVersion;
                frm.ReleaseDate = _sReleaseDate;
                frm.ShowDialog();
            }
        }

    }
}
